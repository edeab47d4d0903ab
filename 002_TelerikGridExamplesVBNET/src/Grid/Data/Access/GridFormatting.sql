-- Stand-in for GridFormatting.mdb (the Access database of the column formatting page, read through
-- the Jet provider), as a SQLite script built by stubs/JetOleDb on first use.

CREATE TABLE AutoFormatting (
    ID INT PRIMARY KEY,
    Dates DATETIME,
    Currency MONEY,
    Number FLOAT,
    Telephone BIGINT
);

INSERT INTO AutoFormatting VALUES (1, '2023-01-15 09:30:00', 1250.5, 0.125, 2065550144);
INSERT INTO AutoFormatting VALUES (2, '2023-02-03 14:05:00', 89.99, 3.14159, 6175550193);
INSERT INTO AutoFormatting VALUES (3, '2023-03-21 08:00:00', 15420, 42, 5035550168);
INSERT INTO AutoFormatting VALUES (4, '2023-04-09 17:45:00', 3.75, 1234.5678, 6045550117);
INSERT INTO AutoFormatting VALUES (5, '2023-05-30 11:20:00', 999.95, 0.5, 5145550182);
INSERT INTO AutoFormatting VALUES (6, '2023-06-12 16:10:00', 47.2, 98.6, 4255550159);
INSERT INTO AutoFormatting VALUES (7, '2023-07-04 10:00:00', 2600, 7.25, 2535550112);
INSERT INTO AutoFormatting VALUES (8, '2023-08-18 13:35:00', 0.99, 65536, 4255550123);
INSERT INTO AutoFormatting VALUES (9, '2023-09-25 15:50:00', 731.4, 0.0375, 2065550171);
INSERT INTO AutoFormatting VALUES (10, '2023-10-31 19:15:00', 12.5, 2.71828, 2065550187);
INSERT INTO AutoFormatting VALUES (11, '2023-11-11 11:11:00', 5080.25, 1000000, 6175550194);
INSERT INTO AutoFormatting VALUES (12, '2023-12-24 18:00:00', 64.8, 12.75, 5035550169);
