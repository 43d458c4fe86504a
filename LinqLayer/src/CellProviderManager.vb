Public Class CellProviderManager
    Inherits List(Of LinqLayer.CellProvider)
    Implements IDisposable
    ''' <summary>
    ''' One provider for each value 0 to 48, which is 49 entries matching the 49 Cases in
    ''' CellProvider. This relies on CellCarrier values running consecutively from 0.
    ''' </summary>
    Public Sub New()
        For i As Integer = 0 To 48
            Dim p As New CellProvider(i)
            Me.Add(p)
        Next
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Holds no resources, so disposing only sets the flag.
        If Not Me.disposedValue Then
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
