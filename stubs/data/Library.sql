-- Sample database for the SQL Server stand-in: a small lending library.
CREATE TABLE Books (
    BookID int NOT NULL PRIMARY KEY,
    Title nvarchar(60) NOT NULL,
    Author nvarchar(40) NULL,
    Price float NOT NULL
)
GO
INSERT INTO Books VALUES (1, 'Northern Lights', 'Philip Pullman', 7.99);
INSERT INTO Books VALUES (2, 'Collected Folk Tales', NULL, 12.5);
GO
CREATE TABLE Loans (
    LoanID int NOT NULL PRIMARY KEY,
    BookID int NOT NULL,
    Borrower nvarchar(40) NOT NULL,
    DaysLate int NULL
)
GO
INSERT INTO Loans VALUES (100, 1, 'Dee Dunn', 3);
INSERT INTO Loans VALUES (101, 2, 'Eli East', NULL);
GO
CREATE VIEW LateLoans AS
SELECT LoanID, Borrower, DaysLate
FROM Loans
WHERE DaysLate > 0
GO
CREATE PROCEDURE LoansForBook @BookID int
AS
SELECT LoanID, Borrower
FROM Loans
WHERE BookID = @BookID
GO
