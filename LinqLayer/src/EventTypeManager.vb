Public Class EventTypeManager
    Inherits System.Collections.Generic.List(Of LinqLayer.EventType)
    Implements IDisposable


    Public Sub New()
        ' The db field is initialised before this constructor body runs even though it is declared
        ' below, so it is ready here.
        For Each c As LinqLayer.valTblScheduleColor In (From x In db.valTblScheduleColors Select x)
            Dim EventType As LinqLayer.EventType
            ' Every row is loaded, current or not.
            EventType = New LinqLayer.EventType(c.fldScheduleColorID, c.fldScheduleColorDescription, CInt(c.fldScheduleColorNumber), CBool(c.fldCurrent))
            Me.Add(EventType)
        Next
    End Sub


#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls
    Dim db As OfficeToolsDataContext = New OfficeToolsDataContext(Utility.GetSQLConnectionString)

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing AndAlso db IsNot Nothing Then db.Dispose()
            Me.Clear()
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
