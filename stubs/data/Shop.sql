-- Sample database for the SQL Server stand-in: a small shop.
CREATE TABLE Customers (
    CustomerID int NOT NULL PRIMARY KEY,
    Name nvarchar(40) NOT NULL,
    City nvarchar(30) NULL,
    Discount float NOT NULL
)
GO
INSERT INTO Customers VALUES (1, 'Ann Archer', 'Bristol', 0.05);
INSERT INTO Customers VALUES (2, 'Bob Baker', NULL, 0);
INSERT INTO Customers VALUES (3, 'Cara Cole', 'Leeds', 0.1);
GO
CREATE TABLE Orders (
    OrderID int NOT NULL PRIMARY KEY,
    CustomerID int NOT NULL,
    Total float NULL,
    Note nvarchar(100) NULL
)
GO
INSERT INTO Orders VALUES (10, 1, 120.5, 'Gift wrap');
INSERT INTO Orders VALUES (11, 2, 35, NULL);
INSERT INTO Orders VALUES (12, 1, NULL, 'Awaiting price');
GO
CREATE VIEW BigOrders AS
SELECT OrderID, CustomerID, Total
FROM Orders
WHERE Total > 100
GO
CREATE PROCEDURE OrdersByCustomer @CustomerID int
AS
SELECT OrderID, Total, Note
FROM Orders
WHERE CustomerID = @CustomerID
GO
