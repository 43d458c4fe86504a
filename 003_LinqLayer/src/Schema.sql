-- The database of the program, as an installer would create it on SQL Server: every table and
-- column that OfficeToolsDataContext maps and the raw SQL names, and the rows the code relies on.
CREATE TABLE tblEmployees (fldEmployeeID int IDENTITY(1,1) NOT NULL, fldFirstName nvarchar(50) NULL, fldLastName nvarchar(50) NULL,
  fldEmpPopupTodo bit NULL, fldEmpPopupCall bit NULL, fldEmpPopupSched bit NULL, fldEmpPopupReview bit NULL, fldEmpPopupProject bit NULL,
  fldEmpPopupStatus bit NULL, fldEmpPopupEstimate bit NULL, fldDisplayBalloonsForNewEvents bit NULL,
  CONSTRAINT PK_tblEmployees PRIMARY KEY (fldEmployeeID))
GO
INSERT INTO tblEmployees (fldFirstName, fldLastName) VALUES ('Office', 'Manager')
GO
