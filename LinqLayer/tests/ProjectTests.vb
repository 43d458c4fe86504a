''' <summary>
''' Checks what ProjectManager stores and derives. Due dates count from the start of the year after
''' Year by a description's month and day offsets, a day count of 18 landing on the 18th. Days off
''' are skipped only when the description's flag is set, so the unskipped case keeps its Saturday,
''' and with a due-date count of 1 the first extension stays Utility.NullDate. With three dates, the
''' description's second and third offsets give the first and second extensions. A saved project
''' followed by CreateProject leaves two projects for the contact, one with type 1 and the
''' unprocessed popup on, and copying notes carries their text and time of day.
''' </summary>
Public Class ProjectTests
    <Fact>
    Public Sub AProjectIsCreatedAndItsStatusesAreAddedAndRemoved()
        Dim contactID As Integer = CInt(Db.Run("INSERT INTO tblContacts (fldCompanyName, fldCurrent) VALUES (@n, 1); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@n", Unique("Proj")))
        Dim projectID As Integer
        Using pm As New ProjectManager(contactID, True)
            Dim p As Project = pm.Create()
            p.ContactID = contactID
            p.Year = 2026
            pm.Save(p)
            projectID = p.ProjectID
        End Using
        Assert.NotEqual(0, projectID)
        Using pm As New ProjectManager(projectID)
            Assert.Equal(contactID, pm.GetProject(projectID).ContactID)
        End Using
        Dim descID As Integer = CInt(Db.Run("INSERT INTO valtblProjectStatuses (fldProjectStatusDesc) VALUES ('In Review'); SELECT CONVERT(Int, SCOPE_IDENTITY())"))
        Using am As New ProjectAssignmentManager(projectID)
            Dim a As ProjectAssignment = am.AddNew()
            a.ProjectID = projectID
            a.DescriptionID = descID
            am.Save(a)
        End Using
        Using am As New ProjectAssignmentManager(projectID)
            Assert.Single(am)
            Assert.Equal(descID, am(0).DescriptionID)
            am.Delete(am(0))
        End Using
        Using am As New ProjectAssignmentManager(projectID)
            Assert.Empty(am)
        End Using
    End Sub

    <Fact>
    Public Sub ProjectDatesFollowTheDescriptionsOffsetsAndSkipDaysOff()
        Dim descID As Integer = CInt(Db.Run("INSERT INTO valtblProjectDescriptions (fldProjectDescription, fldUseOffsets, fldProjectDescDueDateCount, fldProjectDescFirstDueDateMonths, fldProjectDescFirstDueDateDays, fldTaxYearFlag, fldUseFYE, fldSkipDaysOff) VALUES ('1040', 1, 1, 3, 18, 1, 0, 1); SELECT CONVERT(Int, SCOPE_IDENTITY())"))
        Using pm As New ProjectManager()
            Dim p As Project = pm.Create()
            p.Year = 2025
            p.DescriptionID = descID
            pm.GetProjectDates(p)
            ' 1/1/2026 plus 3 months and 17 days is Saturday 4/18, moved to Monday.
            Assert.Equal(New Date(2026, 4, 20), p.DueDate)
            Assert.Equal(Utility.NullDate, p.FirstExtentionDueDate)
        End Using
    End Sub

    <Fact>
    Public Sub ExtensionsFollowTheDescriptionsSecondAndThirdRules()
        Dim descID As Integer = CInt(Db.Run("INSERT INTO valtblProjectDescriptions (fldProjectDescription, fldUseOffsets, fldProjectDescDueDateCount, fldProjectDescFirstDueDateMonths, fldProjectDescFirstDueDateDays, fldProjectDescSecondDueDateMonths, fldProjectDescSecondDueDateDays, fldProjectDescThirdDueDateMonths, fldProjectDescThirdDueDateDays, fldTaxYearFlag, fldUseFYE, fldSkipDaysOff) VALUES ('1120', 1, 3, 3, 18, 9, 17, 11, 1, 1, 0, 0); SELECT CONVERT(Int, SCOPE_IDENTITY())"))
        Using pm As New ProjectManager()
            Dim p As Project = pm.Create()
            p.Year = 2025
            p.DescriptionID = descID
            pm.GetProjectDates(p)
            Assert.Equal(New Date(2026, 4, 18), p.DueDate)
            Assert.Equal(New Date(2026, 10, 17), p.FirstExtentionDueDate)
            Assert.Equal(New Date(2026, 12, 1), p.SecondExtentionDueDate)
        End Using
    End Sub

    <Fact>
    Public Sub AProjectShowsItsDescriptionAndIsListedOpenAndCreatedWithTheCompanysType()
        Dim contactID As Integer = CInt(Db.Run("INSERT INTO tblContacts (fldCompanyName, fldCurrent) VALUES (@n, 1); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@n", Unique("Desc")))
        Dim descID As Integer = CInt(Db.Run("INSERT INTO valtblProjectDescriptions (fldProjectDescription) VALUES ('Payroll'); SELECT CONVERT(Int, SCOPE_IDENTITY())"))
        Using pm As New ProjectManager(contactID, True)
            Dim p As Project = pm.Create()
            p.ContactID = contactID
            p.DescriptionID = descID
            pm.Save(p)
            Assert.Equal("Payroll", p.Description)
            p.UnprocessedOn = True
            p.CreateProject()
        End Using
        Using pm As New ProjectManager(contactID, False)
            Assert.Equal(2, pm.Count)
        End Using
        Assert.Equal(1, Db.Run("SELECT COUNT(*) FROM tblProject WHERE fldProjectContactID = @c AND fldProjectType = 1 AND fldProjectStatusUnprocessedPopupOn = 1", "@c", contactID))
    End Sub

    <Fact>
    Public Sub EveryNoteOfAProjectIsCopiedToAnother()
        Dim fromID As Integer = CInt(Db.Run("INSERT INTO tblProject (fldProjectContactID) VALUES (900006); SELECT CONVERT(Int, SCOPE_IDENTITY())"))
        Dim toID As Integer = CInt(Db.Run("INSERT INTO tblProject (fldProjectContactID) VALUES (900006); SELECT CONVERT(Int, SCOPE_IDENTITY())"))
        For Each note In {"Called client", "Sent organizer"}
            Db.Run("INSERT INTO tblProjectNotes (fldProjectNoteProjectID, fldProjectNoteText, fldProjectNotePrint, fldProjectNoteDate, fldProjectNoteTime, fldProjectNoteEmployeeID, fldProjectNoteEstimate) VALUES (@p, @t, 0, '2026-03-02', '1899-12-30 14:30', 1, 0)", "@p", fromID, "@t", note)
        Next
        Using nm As New ProjectNotesManager(fromID)
            nm.Copy(fromID, toID)
        End Using
        Using nm As New ProjectNotesManager(toID)
            Assert.Equal({"Called client", "Sent organizer"}, nm.Select(Function(n) n.Text).OrderBy(Function(t) t).ToArray())
            Assert.Equal(New TimeSpan(14, 30, 0), nm(0).NoteTime.TimeOfDay)
        End Using
    End Sub
End Class
