''' <summary>
''' Moves due dates off the firm's days off (Saturday and Sunday), by a project description's
''' SkipDaysOff rule: 0 keeps the date, 1 moves it to the next working day, 2 to the one before.
''' </summary>
Public Class HolidayManager

    Public Function SkipDaysOff(ByVal d As Date, ByVal Rule As Integer) As Date
        If d = NullDate OrElse Rule = 0 Then Return d
        Dim stepDays As Integer = If(Rule = 2, -1, 1)
        While d.DayOfWeek = DayOfWeek.Saturday OrElse d.DayOfWeek = DayOfWeek.Sunday
            d = d.AddDays(stepDays)
        End While
        Return d
    End Function
End Class
