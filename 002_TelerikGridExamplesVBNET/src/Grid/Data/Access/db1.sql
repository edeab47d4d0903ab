-- Stand-in for db1.mdb (the Access database the paging and self-referencing pages read through the
-- Jet provider), as a SQLite script built by stubs/JetOleDb on first use.

CREATE TABLE LargeOrderDetails (
    ID INT PRIMARY KEY,
    OrderID INT NOT NULL,
    ProductID INT NOT NULL,
    UnitPrice MONEY NOT NULL,
    Quantity SMALLINT NOT NULL,
    Discount REAL NOT NULL
);

-- 3000 order lines, four to an order, with IDs 1 to 3000.
INSERT INTO LargeOrderDetails
WITH RECURSIVE Numbers(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM Numbers WHERE i < 3000)
SELECT i, 10248 + (i - 1) / 4, (i * 7) % 77 + 1, round(4.5 + (i * 13) % 60 + (i % 4) * 0.25, 2), (i * 11) % 50 + 1, (i % 3) * 0.125
FROM Numbers;

CREATE TABLE SelfReferencing (
    ID INT PRIMARY KEY,
    ParentID INT NOT NULL,
    Name NVARCHAR(50)
);

-- A product category tree; ParentID 0 marks the top level.
INSERT INTO SelfReferencing VALUES (1, 0, 'Beverages');
INSERT INTO SelfReferencing VALUES (2, 1, 'Coffee');
INSERT INTO SelfReferencing VALUES (3, 2, 'Espresso');
INSERT INTO SelfReferencing VALUES (4, 2, 'Cold Brew');
INSERT INTO SelfReferencing VALUES (5, 1, 'Tea');
INSERT INTO SelfReferencing VALUES (6, 5, 'Green Tea');
INSERT INTO SelfReferencing VALUES (7, 5, 'Black Tea');
INSERT INTO SelfReferencing VALUES (8, 0, 'Pantry');
INSERT INTO SelfReferencing VALUES (9, 8, 'Oils and Vinegars');
INSERT INTO SelfReferencing VALUES (10, 8, 'Spices');
INSERT INTO SelfReferencing VALUES (11, 10, 'Salt');
INSERT INTO SelfReferencing VALUES (12, 10, 'Pepper');
INSERT INTO SelfReferencing VALUES (13, 0, 'Sweets');
INSERT INTO SelfReferencing VALUES (14, 13, 'Chocolate');
INSERT INTO SelfReferencing VALUES (15, 13, 'Jams and Spreads');
INSERT INTO SelfReferencing VALUES (16, 15, 'Honey');
