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
    Public Sub DueDatesOnADayOffMoveByTheDescriptionsRule()
        Dim h As New HolidayManager()
        Assert.Equal(New Date(2026, 3, 9), h.SkipDaysOff(New Date(2026, 3, 7), 1))
        Assert.Equal(New Date(2026, 3, 6), h.SkipDaysOff(New Date(2026, 3, 8), 2))
        Assert.Equal(New Date(2026, 3, 7), h.SkipDaysOff(New Date(2026, 3, 7), 0))
    End Sub
End Class
