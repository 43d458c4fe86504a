''' <summary>
''' Keeps a project's actual hours and dollars in step with its time cards: first per staff
''' member (tblProjectAssignStaff), then for the whole project (tblProject).
''' </summary>
Public Class ProjectBudgetInfo

    ''' <summary>
    ''' Sets each assigned staff member's actual hours and dollars to the totals of their time cards
    ''' on the project (hours times billable rate); staff with time but no assignment row get one.
    ''' </summary>
    Public Sub PushTimeCardTimeToStaff(ByVal ProjectID As Integer)
        Using db As New OfficeToolsDataContext(GetSQLConnectionString)
            Dim totals = From tc In db.tblTimeCards _
                         Where tc.fldTimeCardProjectID = ProjectID _
                         Group By EmployeeID = tc.fldTimeCardEmployeeID Into Hours = Sum(tc.fldTimeCardTotalTime), _
                             Dollars = Sum(tc.fldTimeCardTotalTime * tc.fldTimeCardBillableRate)
            Dim staff = (From s In db.tblProjectAssignStaffs Where s.fldProjectID = ProjectID).ToList()
            For Each s In staff
                s.fldActualHours = 0
                s.fldActualDollars = 0
            Next
            For Each t In totals
                Dim empID As Integer = nz(t.EmployeeID, 0)
                Dim s = staff.FirstOrDefault(Function(x) x.fldEmployeeID = empID)
                If s Is Nothing Then
                    s = New tblProjectAssignStaff With {.fldProjectID = ProjectID, .fldEmployeeID = empID}
                    db.tblProjectAssignStaffs.InsertOnSubmit(s)
                    staff.Add(s)
                End If
                s.fldActualHours = nz(t.Hours, 0)
                s.fldActualDollars = nz(t.Dollars, 0)
            Next
            db.SubmitChanges()
        End Using
    End Sub

    ''' <summary>Sets the project's actual hours and dollars to the sums of its staff's actuals.</summary>
    Public Sub PushStaffActualToProject(ByVal ProjectID As Integer)
        Using db As New OfficeToolsDataContext(GetSQLConnectionString)
            Dim project = db.tblProjects.FirstOrDefault(Function(x) x.fldProjectID = ProjectID)
            If project Is Nothing Then Exit Sub
            Dim staff = (From s In db.tblProjectAssignStaffs Where s.fldProjectID = ProjectID).ToList()
            project.fldProjectActualHours = staff.Sum(Function(s) s.fldActualHours.GetValueOrDefault())
            project.fldProjectActualDollars = staff.Sum(Function(s) s.fldActualDollars.GetValueOrDefault())
            db.SubmitChanges()
        End Using
    End Sub
End Class
