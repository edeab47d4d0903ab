-- Stand-in for Mail.mdb (the Access database of the web mail page, read through the Jet provider),
-- as a SQLite script built by stubs/JetOleDb on first use.

CREATE TABLE Folders (
    FolderID INT PRIMARY KEY,
    FolderName NVARCHAR(50) NOT NULL
);

-- The page selects the fourth folder as Inbox.
INSERT INTO Folders VALUES (1, 'Deleted Items');
INSERT INTO Folders VALUES (2, 'Drafts');
INSERT INTO Folders VALUES (3, 'Junk E-mail');
INSERT INTO Folders VALUES (4, 'Inbox');
INSERT INTO Folders VALUES (5, 'Outbox');
INSERT INTO Folders VALUES (6, 'Sent Items');

CREATE TABLE SubFolders (
    SubFolderID INT PRIMARY KEY,
    ParentFolder NVARCHAR(50) NOT NULL,
    FolderName NVARCHAR(50) NOT NULL
);

INSERT INTO SubFolders VALUES (1, 'Inbox', 'Customers');
INSERT INTO SubFolders VALUES (2, 'Inbox', 'Suppliers');
INSERT INTO SubFolders VALUES (3, 'Inbox', 'Team');
INSERT INTO SubFolders VALUES (4, 'Sent Items', 'Archive');
INSERT INTO SubFolders VALUES (5, 'Deleted Items', 'Old Newsletters');

CREATE TABLE Mails (
    MailID INT PRIMARY KEY,
    FolderName NVARCHAR(50) NOT NULL,
    Sender NVARCHAR(50),
    Subject NVARCHAR(100),
    Received DATETIME,
    Size INT
);

INSERT INTO Mails VALUES (1, 'Inbox', 'Greta Hofer', 'Order 10248 confirmation', '2023-03-01 08:12:00', 4210);
INSERT INTO Mails VALUES (2, 'Inbox', 'Richard Hayes', 'Quarterly sales meeting', '2023-03-01 09:40:00', 2875);
INSERT INTO Mails VALUES (3, 'Inbox', 'Lucas Ferreira', 'Price list for April', '2023-03-01 11:05:00', 18340);
INSERT INTO Mails VALUES (4, 'Inbox', 'Megan Reed', 'Warehouse closed on Friday', '2023-03-02 07:55:00', 1960);
INSERT INTO Mails VALUES (5, 'Inbox', 'Claire Dubois', 'Question about delivery times', '2023-03-02 10:30:00', 3122);
INSERT INTO Mails VALUES (6, 'Inbox', 'Stephen Holt', 'London office visit', '2023-03-02 15:18:00', 2540);
INSERT INTO Mails VALUES (7, 'Inbox', 'Marco Rossi', 'New product samples', '2023-03-03 09:02:00', 56210);
INSERT INTO Mails VALUES (8, 'Inbox', 'Kevin Walsh', 'Invoice 2023-117', '2023-03-03 13:47:00', 9876);
INSERT INTO Mails VALUES (9, 'Inbox', 'Julia Lawson', 'Trip report: Sao Paulo', '2023-03-04 08:21:00', 12450);
INSERT INTO Mails VALUES (10, 'Inbox', 'Olivia Hart', 'Re: Missing pallet', '2023-03-04 16:33:00', 2210);
INSERT INTO Mails VALUES (11, 'Inbox', 'Isabel Ramirez', 'Marketing materials', '2023-03-05 10:10:00', 240512);
INSERT INTO Mails VALUES (12, 'Inbox', 'Kenji Tanaka', 'Trade fair in Hamburg', '2023-03-06 08:45:00', 3350);
INSERT INTO Mails VALUES (13, 'Inbox', 'Anna Bergmann', 'Reorder of Alpine Honey', '2023-03-06 12:00:00', 2980);
INSERT INTO Mails VALUES (14, 'Inbox', 'Daniel Foster', 'Updated customer list', '2023-03-07 09:15:00', 45120);
INSERT INTO Mails VALUES (15, 'Inbox', 'Rachel Cooper', 'Shipping to Vancouver', '2023-03-07 17:02:00', 2705);
INSERT INTO Mails VALUES (16, 'Inbox', 'Hannah Palmer', 'Holiday schedule', '2023-03-08 08:30:00', 1875);
INSERT INTO Mails VALUES (17, 'Inbox', 'Miguel Torres', 'Payment received', '2023-03-08 14:26:00', 2140);
INSERT INTO Mails VALUES (18, 'Inbox', 'Carol Brennan', 'Supplier audit results', '2023-03-09 10:48:00', 88230);
INSERT INTO Mails VALUES (19, 'Inbox', 'Erik Lindqvist', 'Damaged goods claim', '2023-03-09 15:59:00', 130440);
INSERT INTO Mails VALUES (20, 'Inbox', 'Ellen Morgan', 'Lunch on Thursday?', '2023-03-10 11:37:00', 1320);
INSERT INTO Mails VALUES (21, 'Inbox', 'Wendy Nguyen', 'Order 10271 changes', '2023-03-10 16:04:00', 3650);
INSERT INTO Mails VALUES (22, 'Inbox', 'Zoe Moreau', 'Catalogue request', '2023-03-11 09:22:00', 2018);
INSERT INTO Mails VALUES (23, 'Customers', 'Felix Wagner', 'Contract renewal', '2023-02-20 10:00:00', 15330);
INSERT INTO Mails VALUES (24, 'Customers', 'Beatriz Souza', 'Thank you', '2023-02-22 13:15:00', 1740);
INSERT INTO Mails VALUES (25, 'Customers', 'Pablo Navarro', 'Volume discount', '2023-02-27 09:50:00', 2995);
INSERT INTO Mails VALUES (26, 'Suppliers', 'Nordic Packaging', 'New box sizes', '2023-02-15 08:40:00', 67120);
INSERT INTO Mails VALUES (27, 'Suppliers', 'Coastline Freight', 'Rate increase notice', '2023-02-28 11:25:00', 4410);
INSERT INTO Mails VALUES (28, 'Team', 'Richard Hayes', 'Welcome Hannah', '2023-01-09 09:00:00', 1560);
INSERT INTO Mails VALUES (29, 'Team', 'Stephen Holt', 'Targets for Q2', '2023-03-06 17:30:00', 20480);
INSERT INTO Mails VALUES (30, 'Sent Items', 'Me', 'Re: Price list for April', '2023-03-01 12:10:00', 19020);
INSERT INTO Mails VALUES (31, 'Sent Items', 'Me', 'Re: Question about delivery times', '2023-03-02 11:02:00', 3540);
INSERT INTO Mails VALUES (32, 'Sent Items', 'Me', 'Meeting notes', '2023-03-03 16:45:00', 8830);
INSERT INTO Mails VALUES (33, 'Archive', 'Me', 'Year-end summary', '2022-12-30 15:00:00', 54200);
INSERT INTO Mails VALUES (34, 'Drafts', 'Me', 'Proposal for Casa Verde', '2023-03-09 18:20:00', 6120);
INSERT INTO Mails VALUES (35, 'Junk E-mail', 'Prize Center', 'You have won!', '2023-03-05 03:14:00', 980);
INSERT INTO Mails VALUES (36, 'Junk E-mail', 'Cheap Watches', 'Best prices today', '2023-03-08 02:41:00', 1210);
INSERT INTO Mails VALUES (37, 'Deleted Items', 'Harold Jenkins', 'Out of office', '2023-02-24 08:00:00', 990);
INSERT INTO Mails VALUES (38, 'Old Newsletters', 'Food Trade Weekly', 'Issue 112', '2023-01-16 06:00:00', 102400);
INSERT INTO Mails VALUES (39, 'Outbox', 'Me', 'Re: Payment received', '2023-03-11 10:05:00', 2650);
