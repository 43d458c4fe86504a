''' <summary> The descriptions a project status can have (valtblProjectStatuses). </summary>
Public Class AssignmentDescManager
    Inherits List(Of AssignmentDesc)
    Implements IDisposable

    ''' <summary>
    ''' The context stays open for the whole life of the list. Dispose is the only place that
    ''' releases it.
    ''' </summary>
    Private db As New OfficeToolsDataContext(GetSQLConnectionString)

    Public Sub New()
        ' Statuses are read once, sorted alphabetically by description text. Rows added to the
        ' table later do not appear until a new manager is built.
        For Each row In db.valTblProjectStatuses.OrderBy(Function(x) x.fldProjectStatusDesc)
            Me.Add(New AssignmentDesc(row))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The list is emptied before the context is disposed. The items' own Dispose is never
        ' called here.
        Me.Clear()
        db.Dispose()
    End Sub
End Class

''' <summary> A project status description (valtblProjectStatuses). </summary>
Public Class AssignmentDesc
    Implements IDisposable

    ''' <summary>
    ''' The item wraps the row object itself rather than a copy, so setting ProjectStatusDesc edits
    ''' that row.
    ''' </summary>
    Public Sub New(ByVal Row As valTblProjectStatus)
        AssignmentDescTable = Row
    End Sub

    Private _AssignmentDescTable As valTblProjectStatus
    Public Property AssignmentDescTable() As valTblProjectStatus
        Get
            Return _AssignmentDescTable
        End Get
        Set(ByVal value As valTblProjectStatus)
            _AssignmentDescTable = value
        End Set
    End Property

    Public ReadOnly Property ProjectStatusDescID() As Integer
        Get
            Return nz(AssignmentDescTable.fldProjectStatusDescID, 0)
        End Get
    End Property

    Public Property ProjectStatusDesc() As String
        Get
            Return nz(AssignmentDescTable.fldProjectStatusDesc, "")
        End Get
        Set(ByVal value As String)
            AssignmentDescTable.fldProjectStatusDesc = value
        End Set
    End Property


    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only the row reference is dropped. Any property read after this fails with a
        ' NullReferenceException.
        _AssignmentDescTable = Nothing
    End Sub
End Class
