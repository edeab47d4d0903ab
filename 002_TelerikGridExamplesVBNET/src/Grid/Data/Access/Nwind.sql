-- Stand-in for Nwind.mdb (the Access database the pages read through the Jet provider): a small
-- Northwind-like database as a SQLite script, built by stubs/JetOleDb on first use.

CREATE TABLE Customers (
    CustomerID NVARCHAR(5) PRIMARY KEY,
    CompanyName NVARCHAR(40) NOT NULL,
    ContactName NVARCHAR(30),
    ContactTitle NVARCHAR(30),
    Address NVARCHAR(60),
    City NVARCHAR(15),
    Region NVARCHAR(15),
    PostalCode NVARCHAR(10),
    Country NVARCHAR(15),
    Phone NVARCHAR(24),
    Fax NVARCHAR(24),
    Bool BIT NOT NULL
);

INSERT INTO Customers VALUES ('ALPEN', 'Alpenblick Handel', 'Greta Hofer', 'Owner', 'Hauptplatz 12', 'Graz', NULL, '8010', 'Austria', '0316-481220', '0316-481221', 1);
INSERT INTO Customers VALUES ('ANDES', 'Andes Importadora', 'Lucas Ferreira', 'Sales Representative', 'Rua Augusta 455', 'Sao Paulo', 'SP', '01305-000', 'Brazil', '(11) 3257-0912', NULL, 0);
INSERT INTO Customers VALUES ('BALTI', 'Baltic Trading AB', 'Erik Lindqvist', 'Purchasing Agent', 'Sveavagen 88', 'Stockholm', NULL, '113 59', 'Sweden', '08-612 40 55', '08-612 40 56', 1);
INSERT INTO Customers VALUES ('BERGE', 'Bergmann Feinkost', 'Anna Bergmann', 'Owner', 'Friedrichstr. 101', 'Berlin', NULL, '10117', 'Germany', '030-2274410', '030-2274411', 0);
INSERT INTO Customers VALUES ('BLUEH', 'Blue Harbor Market', 'Daniel Price', 'Marketing Manager', '210 Pier Ave.', 'Seattle', 'WA', '98121', 'USA', '(206) 555-0144', '(206) 555-0145', 1);
INSERT INTO Customers VALUES ('BRIGH', 'Brighton Pantry', 'Olivia Hart', 'Sales Manager', '14 Fleet St.', 'London', NULL, 'EC4Y 1AA', 'UK', '(020) 7946 0321', NULL, 1);
INSERT INTO Customers VALUES ('CAFEL', 'Cafe Lumiere', 'Claire Dubois', 'Order Administrator', '8, rue Cler', 'Paris', NULL, '75007', 'France', '01.45.51.22.09', '01.45.51.22.10', 0);
INSERT INTO Customers VALUES ('CASAV', 'Casa Verde', 'Miguel Torres', 'Owner', 'Calle Mayor 21', 'Madrid', NULL, '28013', 'Spain', '(91) 548 32 17', NULL, 0);
INSERT INTO Customers VALUES ('CORNE', 'Cornerstone Foods', 'Harold Jenkins', 'Accounting Manager', '55 Baker St.', 'London', NULL, 'W1U 7EU', 'UK', '(020) 7946 0877', '(020) 7946 0878', 1);
INSERT INTO Customers VALUES ('DELIZ', 'Delizie Italiane', 'Marco Rossi', 'Sales Representative', 'Via Roma 33', 'Torino', NULL, '10121', 'Italy', '011-5623418', '011-5623419', 0);
INSERT INTO Customers VALUES ('ELBEH', 'Elbe Handelshaus', 'Jonas Krueger', 'Sales Manager', 'Speicherstadt 4', 'Hamburg', NULL, '20457', 'Germany', '040-3318820', NULL, 1);
INSERT INTO Customers VALUES ('ESTRE', 'Estrella del Sur', 'Isabel Ramirez', 'Marketing Manager', 'Av. Insurgentes 1200', 'Mexico City', NULL, '03100', 'Mexico', '(5) 555-2741', '(5) 555-2742', 0);
INSERT INTO Customers VALUES ('FRANC', 'Franche Delices', 'Noemie Laurent', 'Owner', '12, quai Saint-Antoine', 'Lyon', NULL, '69002', 'France', '04.78.37.61.40', NULL, 1);
INSERT INTO Customers VALUES ('GREEN', 'Green Mountain Grocers', 'Kevin Walsh', 'Purchasing Agent', '77 Beacon St.', 'Boston', 'MA', '02108', 'USA', '(617) 555-0193', '(617) 555-0194', 0);
INSERT INTO Customers VALUES ('HAVEN', 'Haven Provisions', 'Sophie Turner', 'Sales Representative', '3 Deansgate', 'Manchester', NULL, 'M3 2BW', 'UK', '(0161) 496 0552', NULL, 1);
INSERT INTO Customers VALUES ('IBERI', 'Iberica Gourmet', 'Pablo Navarro', 'Accounting Manager', 'Passeig de Gracia 64', 'Barcelona', NULL, '08007', 'Spain', '(93) 215 60 44', '(93) 215 60 45', 0);
INSERT INTO Customers VALUES ('JARDI', 'Jardim Tropical', 'Beatriz Souza', 'Owner', 'Rua do Catete 190', 'Rio de Janeiro', 'RJ', '22220-000', 'Brazil', '(21) 2556-3380', NULL, 1);
INSERT INTO Customers VALUES ('KONIG', 'Koenig Delikatessen', 'Felix Wagner', 'Order Administrator', 'Leopoldstr. 27', 'Munich', NULL, '80802', 'Germany', '089-3309152', '089-3309153', 0);
INSERT INTO Customers VALUES ('LAKES', 'Lakeside Market', 'Rachel Cooper', 'Sales Manager', '1140 Robson St.', 'Vancouver', 'BC', 'V6E 1B2', 'Canada', '(604) 555-0117', NULL, 1);
INSERT INTO Customers VALUES ('MAISO', 'Maison Provencale', 'Yves Martin', 'Marketing Manager', '25, rue Paradis', 'Marseille', NULL, '13001', 'France', '04.91.54.08.73', '04.91.54.08.74', 0);
INSERT INTO Customers VALUES ('MERCA', 'Mercado Central', 'Diego Hernandez', 'Sales Representative', 'Calle Bolivar 58', 'Mexico City', NULL, '06000', 'Mexico', '(5) 555-8320', NULL, 1);
INSERT INTO Customers VALUES ('NORTH', 'North Star Traders', 'Victoria Evans', 'Owner', '9 Camden High St.', 'London', NULL, 'NW1 7JE', 'UK', '(020) 7946 0415', '(020) 7946 0416', 0);
INSERT INTO Customers VALUES ('OLIVA', 'Oliva Fina', 'Ugo Bianchi', 'Purchasing Agent', 'Corso Buenos Aires 17', 'Milano', NULL, '20124', 'Italy', '02-29408861', NULL, 1);
INSERT INTO Customers VALUES ('PACIF', 'Pacific Crest Foods', 'Wendy Nguyen', 'Sales Representative', '620 NW 23rd Ave.', 'Portland', 'OR', '97210', 'USA', '(503) 555-0168', '(503) 555-0169', 0);
INSERT INTO Customers VALUES ('QUART', 'Quartier Latin Epicerie', 'Quentin Roy', 'Accounting Manager', '410, rue Saint-Denis', 'Montreal', 'QC', 'H2X 3K6', 'Canada', '(514) 555-0182', NULL, 1);
INSERT INTO Customers VALUES ('RIOSU', 'Rio Sul Distribuidora', 'Thiago Almeida', 'Sales Manager', 'Av. Paulista 1578', 'Sao Paulo', 'SP', '01310-200', 'Brazil', '(11) 3284-5506', '(11) 3284-5507', 0);
INSERT INTO Customers VALUES ('SEINE', 'Seine Gourmet', 'Zoe Moreau', 'Sales Representative', '31, boulevard Voltaire', 'Paris', NULL, '75011', 'France', '01.43.57.90.26', NULL, 1);
INSERT INTO Customers VALUES ('SPREE', 'Spree Markt', 'Ingrid Vogel', 'Marketing Manager', 'Oranienstr. 46', 'Berlin', NULL, '10969', 'Germany', '030-6158823', '030-6158824', 0);
INSERT INTO Customers VALUES ('TAPAS', 'Tapas y Mas', 'Carmen Ortiz', 'Owner', 'Calle de Atocha 92', 'Madrid', NULL, '28012', 'Spain', '(91) 369 14 78', NULL, 1);
INSERT INTO Customers VALUES ('TIDEW', 'Tidewater Pantry', 'Nathan Brooks', 'Order Administrator', '4520 Fremont Ave. N', 'Seattle', 'WA', '98103', 'USA', '(206) 555-0136', '(206) 555-0137', 0);

CREATE TABLE Employees (
    EmployeeID INT PRIMARY KEY,
    LastName NVARCHAR(20) NOT NULL,
    FirstName NVARCHAR(10) NOT NULL,
    Title NVARCHAR(30),
    TitleOfCourtesy NVARCHAR(25),
    BirthDate DATETIME,
    HireDate DATETIME,
    Address NVARCHAR(60),
    City NVARCHAR(15),
    Region NVARCHAR(15),
    PostalCode NVARCHAR(10),
    Country NVARCHAR(15),
    HomePhone NVARCHAR(24),
    Extension NVARCHAR(4),
    Notes NTEXT,
    ReportsTo INT
);

INSERT INTO Employees VALUES (1, 'Morgan', 'Ellen', 'Sales Representative', 'Ms.', '1975-03-14', '2015-04-01', '1820 E. Pine St.', 'Seattle', 'WA', '98122', 'USA', '(206) 555-0187', '4411', 'Joined from a regional grocery chain and looks after the West Coast accounts.', 2);
INSERT INTO Employees VALUES (2, 'Hayes', 'Richard', 'Vice President, Sales', 'Dr.', '1966-07-22', '2012-08-14', '934 N. Yakima Ave.', 'Tacoma', 'WA', '98403', 'USA', '(253) 555-0112', '3102', 'Holds a doctorate in economics; runs the sales organisation.', NULL);
INSERT INTO Employees VALUES (3, 'Lawson', 'Julia', 'Sales Representative', 'Ms.', '1983-11-02', '2016-04-01', '412 Market St.', 'Kirkland', 'WA', '98033', 'USA', '(425) 555-0159', '3355', 'Speaks Spanish and Portuguese; handles the Latin American customers.', 2);
INSERT INTO Employees VALUES (4, 'Brennan', 'Carol', 'Sales Representative', 'Mrs.', '1971-09-19', '2017-05-03', '16020 NE 85th St.', 'Redmond', 'WA', '98052', 'USA', '(425) 555-0123', '5176', 'Previously a buyer for a specialty food importer.', 2);
INSERT INTO Employees VALUES (5, 'Holt', 'Stephen', 'Sales Manager', 'Mr.', '1969-01-30', '2017-10-17', '22 Hanover Sq.', 'London', NULL, 'W1S 1JB', 'UK', '(020) 7946 0732', '3453', 'Manages the London office and its representatives.', 2);
INSERT INTO Employees VALUES (6, 'Tanaka', 'Kenji', 'Sales Representative', 'Mr.', '1984-06-11', '2017-10-17', '61 Gloucester Rd.', 'London', NULL, 'SW7 4QP', 'UK', '(020) 7946 0219', '428', 'Covers the German-speaking markets.', 5);
INSERT INTO Employees VALUES (7, 'Foster', 'Daniel', 'Sales Representative', 'Mr.', '1978-04-25', '2018-01-02', '5 Chalk Farm Rd.', 'London', NULL, 'NW1 8AA', 'UK', '(020) 7946 0648', '465', 'Covers France, Spain and Italy.', 5);
INSERT INTO Employees VALUES (8, 'Reed', 'Megan', 'Inside Sales Coordinator', 'Ms.', '1980-10-05', '2018-03-05', '2301 Eastlake Ave. E', 'Seattle', 'WA', '98102', 'USA', '(206) 555-0171', '2344', 'Coordinates orders and shipping with the warehouse.', 2);
INSERT INTO Employees VALUES (9, 'Palmer', 'Hannah', 'Sales Representative', 'Ms.', '1986-02-17', '2018-11-15', '18 Bow Ln.', 'London', NULL, 'EC4M 9EJ', 'UK', '(020) 7946 0953', '452', 'Covers the Nordic and Canadian customers.', 5);

CREATE TABLE Products (
    ProductID INT PRIMARY KEY,
    ProductName NVARCHAR(40) NOT NULL,
    QuantityPerUnit NVARCHAR(20),
    UnitPrice MONEY,
    UnitsInStock SMALLINT,
    UnitsOnOrder SMALLINT,
    ReorderLevel SMALLINT,
    Discontinued BIT NOT NULL
);

INSERT INTO Products VALUES (1, 'Alpine Honey', '12 - 250 g jars', 14.5, 40, 0, 10, 0);
INSERT INTO Products VALUES (2, 'Basmati Rice', '10 - 1 kg bags', 19, 65, 0, 20, 0);
INSERT INTO Products VALUES (3, 'Blood Orange Marmalade', '12 - 340 g jars', 11.25, 12, 30, 15, 0);
INSERT INTO Products VALUES (4, 'Cold Brew Coffee', '24 - 330 ml bottles', 32, 20, 0, 10, 0);
INSERT INTO Products VALUES (5, 'Dark Chocolate Bar', '20 - 100 g bars', 16.75, 85, 0, 25, 0);
INSERT INTO Products VALUES (6, 'Earl Grey Tea', '24 - 50 g tins', 21.5, 33, 0, 10, 0);
INSERT INTO Products VALUES (7, 'Fig Balsamic Vinegar', '12 - 250 ml bottles', 24, 0, 20, 5, 1);
INSERT INTO Products VALUES (8, 'Forest Mushroom Soup', '12 - 400 g cans', 9.8, 54, 0, 15, 0);
INSERT INTO Products VALUES (9, 'Garlic Olive Oil', '12 - 500 ml bottles', 27.4, 18, 10, 10, 0);
INSERT INTO Products VALUES (10, 'Hazelnut Spread', '12 - 350 g jars', 13.9, 47, 0, 20, 0);
INSERT INTO Products VALUES (11, 'Lemon Shortbread', '24 - 150 g boxes', 12.6, 29, 0, 10, 0);
INSERT INTO Products VALUES (12, 'Maple Syrup', '12 - 500 ml bottles', 29.95, 8, 40, 15, 0);
INSERT INTO Products VALUES (13, 'Mango Chutney', '12 - 300 g jars', 10.4, 60, 0, 20, 0);
INSERT INTO Products VALUES (14, 'Oat Crackers', '24 - 200 g boxes', 8.75, 112, 0, 30, 0);
INSERT INTO Products VALUES (15, 'Pesto Genovese', '12 - 190 g jars', 15.2, 0, 0, 0, 1);
INSERT INTO Products VALUES (16, 'Smoked Salmon', '10 - 200 g packs', 38.5, 14, 20, 10, 0);
INSERT INTO Products VALUES (17, 'Spiced Apple Cider', '24 - 330 ml bottles', 18, 76, 0, 25, 0);
INSERT INTO Products VALUES (18, 'Sun-dried Tomatoes', '12 - 280 g jars', 12.1, 39, 0, 15, 0);
INSERT INTO Products VALUES (19, 'Truffle Salt', '12 - 100 g tins', 34, 22, 0, 5, 0);
INSERT INTO Products VALUES (20, 'Wild Blueberry Jam', '12 - 340 g jars', 11.8, 51, 0, 20, 0);

CREATE TABLE Orders (
    OrderID INT PRIMARY KEY,
    CustomerID NVARCHAR(5),
    EmployeeID INT,
    OrderDate DATETIME,
    RequiredDate DATETIME,
    ShippedDate DATETIME,
    ShipVia INT,
    Freight MONEY,
    ShipName NVARCHAR(40),
    ShipAddress NVARCHAR(60),
    ShipCity NVARCHAR(15),
    ShipRegion NVARCHAR(15),
    ShipPostalCode NVARCHAR(10),
    ShipCountry NVARCHAR(15)
);

-- Two to four orders a customer, numbered from 10248 round by round, one every three days.
INSERT INTO Orders
WITH RECURSIVE Rounds(k) AS (SELECT 0 UNION ALL SELECT k + 1 FROM Rounds WHERE k < 3),
Numbered AS (SELECT c.*, (SELECT COUNT(*) FROM Customers b WHERE b.CustomerID <= c.CustomerID) AS n FROM Customers c),
Placed AS (SELECT ROW_NUMBER() OVER (ORDER BY k, n) - 1 AS s, Numbered.* FROM Rounds, Numbered WHERE k < 2 + n % 3)
SELECT 10248 + s, CustomerID, s % 9 + 1,
    date('2023-01-02', '+' || (s * 3) || ' days'),
    date('2023-01-02', '+' || (s * 3 + 28) || ' days'),
    date('2023-01-02', '+' || (s * 3 + 2 + s % 6) || ' days'),
    s % 3 + 1, round(4.5 + (s * 37) % 180 + (s % 4) * 0.25, 2),
    CompanyName, Address, City, Region, PostalCode, Country
FROM Placed ORDER BY s;
-- Two of ANDES's orders are due on the same day.
UPDATE Orders SET RequiredDate = (SELECT RequiredDate FROM Orders WHERE OrderID = 10309) WHERE OrderID = 10328;

CREATE TABLE [Order Details] (
    OrderID INT NOT NULL,
    ProductID INT NOT NULL,
    UnitPrice MONEY NOT NULL,
    Quantity SMALLINT NOT NULL,
    Discount REAL NOT NULL,
    PRIMARY KEY (OrderID, ProductID)
);

-- Two to four lines an order, each for a different product at its list price.
INSERT INTO [Order Details]
WITH RECURSIVE Lines(j) AS (SELECT 1 UNION ALL SELECT j + 1 FROM Lines WHERE j < 4)
SELECT o.OrderID, p.ProductID, p.UnitPrice, (o.OrderID * 3 + j * 7) % 40 + 1, ((o.OrderID + j) % 3) * 0.125
FROM Orders o, Lines, Products p
WHERE j <= 2 + o.OrderID % 3 AND p.ProductID = (o.OrderID * 7 + j * 5) % 20 + 1
ORDER BY o.OrderID, p.ProductID;

CREATE VIEW Invoices AS
SELECT o.ShipName, o.ShipAddress, o.ShipCity, o.ShipRegion, o.ShipPostalCode, o.ShipCountry,
    o.CustomerID, c.CompanyName AS CustomerName, c.Address, c.City, c.Region, c.PostalCode, c.Country,
    e.FirstName || ' ' || e.LastName AS Salesperson,
    o.OrderID, o.OrderDate, o.RequiredDate, o.ShippedDate,
    od.ProductID, p.ProductName, od.UnitPrice, od.Quantity, od.Discount,
    round(od.UnitPrice * od.Quantity * (1 - od.Discount), 2) AS ExtendedPrice, o.Freight
FROM Orders o
    JOIN Customers c ON c.CustomerID = o.CustomerID
    JOIN Employees e ON e.EmployeeID = o.EmployeeID
    JOIN [Order Details] od ON od.OrderID = o.OrderID
    JOIN Products p ON p.ProductID = od.ProductID
ORDER BY o.OrderID, od.ProductID;
