''' <summary>
''' Integration tests that run the time card manager, the pay period lookup and the staff rate
''' lookup against the database through Db.Run, which runs SQL with parameters given as name and
''' value pairs and returns a scalar. PayPeriods rewrites the company pay period settings before the
''' save test and before each pay period case, so each result depends on the settings written just
''' before it. The save test writes a card, reopens a manager to find it by its unique note, checks
''' its pay period and deletes it. It then counts rows to confirm the delete.
''' </summary>
Public Class TimeCardTests
    Private Shared Sub PayPeriods(ByVal type As Integer, ByVal weekday As Integer, ByVal anchor As Object, ByVal first As Integer, ByVal second As Integer)
        ' The UPDATE has no WHERE clause, so every row of tblMyCompanyInfo gets these settings.
        Db.Run("UPDATE tblMyCompanyInfo SET fldPayPeriodID = @t, fldPeriodEndingWeekDay = @w, fldPayRollEndDate = @a, fldPeriod1stBegin = @f, fldPeriod2ndBegin = @s",
               "@t", type, "@w", weekday, "@a", anchor, "@f", first, "@s", second)
    End Sub

    <Fact>
    Public Sub ATimeCardIsSavedWithItsPayPeriodAndFoundByEmployeeAndDate()
        PayPeriods(1, 6, Nothing, 0, 0)
        ' A unique note lets the second manager and the final COUNT find exactly this card among
        ' others in the table.
        Dim note As String = Unique("Work")
        Using tm As New TimeCardManager(1, New Date(2026, 3, 4))
            Dim tc As TimeCard = tm.AddNew()
            tc.ContactID = 900005
            tc.WorkCodeID = 9
            tc.TimeCardDate = New Date(2026, 3, 4)
            tc.Note = note
            tc.TotalTime = 2
            tm.Save(tc)
            Assert.NotEqual(0, tc.TimeCardID)
        End Using
        ' A fresh manager reads the card back from the database instead of reusing the first
        ' manager's object.
        Using tm As New TimeCardManager(1, New Date(2026, 3, 4))
            Dim tc As TimeCard = tm.First(Function(x) x.Note = note)
            ' With type 1 and weekday 6 set above, the card dated Wednesday 2026-03-04 gets
            ' 2026-03-06, the Friday after it.
            Assert.Equal(New Date(2026, 3, 6), tc.PayPeriod)
            tm.Delete(tc)
        End Using
        Assert.Equal(0, Db.Run("SELECT COUNT(*) FROM tblTimeCard WHERE fldTimeCardNote = @n", "@n", note))
    End Sub

    ''' <summary>
    ''' What the rows expect: type 1 moves to the next matching weekday, and Sunday 2026-03-08 with
    ''' weekday 1 stays on itself. Type 2 steps 14 days from the anchor Friday 2026-01-09 up to
    ''' 2026-03-20. Type 3 lands on the anchor's 25th in the same or the next month, across a year
    ''' end as well. Type 4 with 1 and 16 ends the second half on the month's last day.
    ''' </summary>
    <Theory>
    <InlineData(1, 6, Nothing, 0, 0, "2026-03-04", "2026-03-06")>
    <InlineData(1, 1, Nothing, 0, 0, "2026-03-08", "2026-03-08")>
    <InlineData(2, 6, "2026-01-09", 0, 0, "2026-03-10", "2026-03-20")>
    <InlineData(3, 6, "2026-01-25", 0, 0, "2026-03-10", "2026-03-25")>
    <InlineData(3, 6, "2026-01-25", 0, 0, "2026-03-28", "2026-04-25")>
    <InlineData(3, 6, "2026-01-25", 0, 0, "2027-02-10", "2027-02-25")>
    <InlineData(4, 6, Nothing, 1, 16, "2026-03-20", "2026-03-31")>
    Public Sub ThePayPeriodEndFollowsTheCompanysPayroll(type As Integer, weekday As Integer, anchor As String, first As Integer, second As Integer, day As String, expected As String)
        PayPeriods(type, weekday, If(anchor Is Nothing, Nothing, CObj(Date.Parse(anchor))), first, second)
        Assert.Equal(Date.Parse(expected), Utility.GetPayPeriod(Date.Parse(day), 1))
    End Sub

    <Fact>
    Public Sub TheStaffRateComesFromTheProjectWorkCodeThenProjectThenStaffThenBurden()
        Dim project As Integer = CInt(Db.Run("INSERT INTO tblProject (fldProjectContactID) VALUES (900005); SELECT CONVERT(Int, SCOPE_IDENTITY())"))
        Db.Run("UPDATE tblEmployees SET fldEmployeeBurden = 30 WHERE fldEmployeeID = 1")
        ' A random work code keeps rates left by earlier runs from matching, so only the rows
        ' inserted below apply.
        Dim wc As Integer = New Random().Next(1000, 1000000)
        ' With no rate rows yet, the employee's burden of 30 is the result.
        Assert.Equal(30.0, Utility.FindStaffRate(wc, 1, project))
        Db.Run("INSERT INTO tblEmployeeBillingRates (fldBillingRateWorkCodeID, fldBillingRateEmployeeID, fldStaffRate) VALUES (@w, 1, 55)", "@w", wc)
        Assert.Equal(55.0, Utility.FindStaffRate(wc, 1, project))
        Db.Run("INSERT INTO tblProjectAssignStaff (fldProjectID, fldEmployeeID, fldStaffRate) VALUES (@p, 1, 65)", "@p", project)
        Assert.Equal(65.0, Utility.FindStaffRate(wc, 1, project))
        Db.Run("INSERT INTO tblProjectRates (fldProjectID, fldWorkCodeID, fldEmployeeID, fldStaffRate) VALUES (@p, @w, 1, 75.125)", "@p", project, "@w", wc)
        ' Each insert above adds a more specific rate that wins over the one before it. 75.125
        ' comes back as 75.12, two decimal places.
        Assert.Equal(75.12, Utility.FindStaffRate(wc, 1, project))
    End Sub
End Class
