Public Class MergeField
#Region " Private Members "

    Private _Title As String = ""
    Private _Field As String = ""
    Private _FieldType As Integer = 0
    Private _FieldID As Integer = 0

#End Region

#Region " Constructors "

    Public Sub New()
        ' Parameterless constructor.
    End Sub

    ''' <summary>
    ''' mKey should be the bare field name without the &lt;&lt; &gt;&gt; markers, since Key adds
    ''' them.
    ''' </summary>
    Public Sub New(ByVal Desc As String, ByVal mKey As String, ByVal fType As Integer, ByVal fID As Integer)
        ' Create new direct entried Merge Field.
        Description = Desc
        Key = mKey
        FieldType = fType
        FieldID = fID
    End Sub

#End Region

#Region " Properties "

    Public Property Description() As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
        End Set
    End Property

    Public Property Key() As String
        Get
            ' The bare name is wrapped on every read, so "Name" reads back as "<<Name>>".
            ' Assigning a read Key back to the setter doubles the brackets.
            Return "<<" & _Field & ">>"
        End Get
        Set(ByVal value As String)
            _Field = value
        End Set
    End Property

    Public Property FieldType() As Integer
        Get
            Return _FieldType
        End Get
        Set(ByVal value As Integer)
            _FieldType = value
        End Set
    End Property

    Public Property FieldID() As Integer
        Get
            Return _FieldID
        End Get
        Set(ByVal value As Integer)
            _FieldID = value
        End Set
    End Property

#End Region

End Class
