''' <summary>A document file could not be moved into the document-management folders.</summary>
Public Class DocumentMoveFailedException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
