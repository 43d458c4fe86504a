Public Class EmployeeSettings : Implements IDisposable
    Private EmployeeID As Object = 0
    Private Settings As New DataSet
    Private table As DataTable
    Private MyRecord As DataRow

    Private disposedValue As Boolean = False        ' To detect redundant calls
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The table and dataset are released only when disposing is True. Later calls do nothing.
        If Not Me.disposedValue Then
            If disposing AndAlso Settings IsNot Nothing Then
                If table IsNot Nothing Then
                    table.Dispose()
                End If
                Settings.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub
#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
