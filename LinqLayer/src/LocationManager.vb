''' <summary> The locations (valTblScheduleColors) that appointments and project statuses name. </summary>
Public Class LocationManager
    Inherits List(Of Location)
    Implements IDisposable

    Private db As New OfficeToolsDataContext(GetSQLConnectionString)

    Public Sub New()
        For Each row In db.valTblScheduleColors.OrderBy(Function(x) x.fldScheduleColorDescription)
            Me.Add(New Location(row))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Clear()
        db.Dispose()
    End Sub
End Class
