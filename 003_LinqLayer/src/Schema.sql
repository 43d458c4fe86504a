-- The database of the program, as an installer would create it on SQL Server: every table and
-- column that OfficeToolsDataContext maps and the raw SQL names, and the rows the code relies on.
CREATE TABLE tblEmployees (fldEmployeeID int IDENTITY(1,1) NOT NULL, fldFirstName nvarchar(50) NULL, fldLastName nvarchar(50) NULL,
  fldEmpPopupTodo bit NULL, fldEmpPopupCall bit NULL, fldEmpPopupSched bit NULL, fldEmpPopupReview bit NULL, fldEmpPopupProject bit NULL,
  fldEmpPopupStatus bit NULL, fldEmpPopupEstimate bit NULL, fldDisplayBalloonsForNewEvents bit NULL,
  CONSTRAINT PK_tblEmployees PRIMARY KEY (fldEmployeeID))
GO
INSERT INTO tblEmployees (fldFirstName, fldLastName) VALUES ('Office', 'Manager')
GO
CREATE TABLE tblCurrentEvents (fldEventID int IDENTITY(1,1) NOT NULL, fldID int NULL, fldEventTypeID int NULL, fldEmployeeID int NULL,
  fldContactID int NULL, fldCompanyName nvarchar(255) NULL, fldDate datetime NULL, fldTime datetime NULL, fldDesc nvarchar(255) NULL,
  fldEventNotes nvarchar(max) NULL, fldEventFrom nvarchar(255) NULL, fldDone bit NULL, fldPriority int NULL, fldReminderDate datetime NULL,
  fldActivityListDate datetime NULL, fldEstimateQuarter int NULL, fldPopupOption int NULL, fldPopupSnoozeInterval int NULL,
  fldPopupSnoozeUnits int NULL, fldCompletedFromActivityList bit NULL, fldDisplayBalloonInEventManager bit NULL, fldDismissed bit NULL,
  fldBudgetHours float NULL, fldUnread bit NULL, fldEntryID nvarchar(255) NULL,
  CONSTRAINT PK_tblCurrentEvents PRIMARY KEY (fldEventID))
GO
