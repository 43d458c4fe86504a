''' <summary>
''' Wraps one valTblGLAccount row and marks it for saving through HasChanged, which the
''' parameterless constructor and both setters set to True. GLAccountManager.Save submits only the
''' accounts whose flag is set, and it inserts those whose GLID is 0.
''' </summary>
Public Class GLAccount
    Private _HasChanged = False
    Private _glTable As valTblGLAccount

    Sub New()
        _glTable = New valTblGLAccount
        ' A new row has GLID 0, so marking it changed lets Save insert it.
        HasChanged = True
    End Sub

    Sub New(ByVal glTbl As valTblGLAccount)
        ' Rows loaded from the database start out unchanged.
        _glTable = glTbl
    End Sub

    Public Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
        Set(ByVal value As Boolean)
            _HasChanged = value
        End Set
    End Property


    Public Property GLTable() As valTblGLAccount
        Get
            Return _glTable
        End Get
        Set(ByVal value As valTblGLAccount)
            _glTable = value
        End Set
    End Property


    Public ReadOnly Property GLID() As Integer
        Get
            Return nz(GLTable.fldGLID, 0)
        End Get
    End Property

    Public Property GLDescription() As String
        Get
            Return nz(GLTable.fldGLDescription, "")
        End Get
        Set(ByVal value As String)
            ' Longer text is cut to its first 10 characters: "Office Supplies" is stored as
            ' "Office Sup". A Nothing value throws on Length.
            If value.Length <= 10 Then
                Me.GLTable.fldGLDescription = value
            Else
                Me.GLTable.fldGLDescription = value.Substring(0, 10)
            End If
            HasChanged = True
        End Set
    End Property

    Public Property Current() As Boolean
        Get
            Return nz(GLTable.fldCurrent, False)
        End Get
        Set(ByVal value As Boolean)
            GLTable.fldCurrent = value
            HasChanged = True
        End Set
    End Property
End Class
