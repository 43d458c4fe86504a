''' <summary>
''' Holds one immutable event type (ID, description, OLE color number and current flag), set once
''' through the constructor and exposed through read-only properties. Color turns the stored number
''' into a drawing color and uses white when the number is zero.
''' </summary>
Public Class EventType
    Implements IDisposable
#Region " Properties "
    Public Sub New(ByVal id As Integer, ByVal desc As String, ByVal color As Integer, ByVal current As Boolean)
        Me._id = id
        Me._desc = desc
        Me._colorID = color
        Me._current = current
    End Sub
    ''' <summary>
    ''' These initial values are always overwritten by the only constructor.
    ''' </summary>
    Private _id As Integer = 0
    Private _desc As String = ""
    Private _colorID As Integer = 0
    Private _current As Boolean = False
    Public ReadOnly Property EventTypeID() As Integer
        Get
            Return Me._id
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Return Me._desc
        End Get
    End Property
    Public ReadOnly Property ColorID() As Integer
        Get
            Return Me._colorID
        End Get
    End Property
    Public ReadOnly Property Color() As Drawing.Color
        Get
            ' The Integer is converted to Boolean here, so any nonzero ColorID takes the first
            ' branch and 0 gives white.
            If Me.ColorID Then
                ' FromOle reads the value in BGR order, so ColorID 255 yields pure red.
                Return System.Drawing.ColorTranslator.FromOle(Me.ColorID)
            Else
                Return Drawing.Color.White
            End If
        End Get
    End Property
    Public ReadOnly Property Current() As Boolean
        Get
            Return Me._current
        End Get
    End Property

#End Region
#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' No resources are held, so disposal only records that it happened.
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
