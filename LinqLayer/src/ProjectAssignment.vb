''' <summary> A status of a project (tblProjectStatus): its description, location and staff member. ProjectAssignmentManager links it to its project. </summary>
Public Class ProjectAssignment
    Implements IDisposable

    Public Sub New()
        ' The new row is not attached to any context here, so it is saved only if a caller inserts
        ' it.
        AssignmentTable = New tblProjectStatus
    End Sub

    Public Sub New(ByVal Row As tblProjectStatus)
        ' Wraps an existing row by reference, so setters below change that row in place.
        AssignmentTable = Row
    End Sub

    Private _AssignmentTable As tblProjectStatus
    Public Property AssignmentTable() As tblProjectStatus
        Get
            Return _AssignmentTable
        End Get
        Set(ByVal value As tblProjectStatus)
            _AssignmentTable = value
        End Set
    End Property

    Public ReadOnly Property StatusID() As Integer
        Get
            ' Read-only because the status ID comes from the row.
            Return nz(AssignmentTable.fldStatusID, 0)
        End Get
    End Property

    Public Property ProjectID() As Integer
        Get
            Return nz(AssignmentTable.fldProjectID, 0)
        End Get
        Set(ByVal value As Integer)
            AssignmentTable.fldProjectID = value
        End Set
    End Property

    Public Property DescriptionID() As Integer
        Get
            Return nz(AssignmentTable.fldStatusDescriptionID, 0)
        End Get
        Set(ByVal value As Integer)
            ' DescriptionID, LocationID and EmployeeID hold only IDs; no lookup or check against
            ' other tables is done here.
            AssignmentTable.fldStatusDescriptionID = value
        End Set
    End Property

    Public Property LocationID() As Integer
        Get
            Return nz(AssignmentTable.fldLocationID, 0)
        End Get
        Set(ByVal value As Integer)
            AssignmentTable.fldLocationID = value
        End Set
    End Property

    Public Property EmployeeID() As Integer
        Get
            Return nz(AssignmentTable.fldEmployeeID, 0)
        End Get
        Set(ByVal value As Integer)
            AssignmentTable.fldEmployeeID = value
        End Set
    End Property


    Public Sub Dispose() Implements IDisposable.Dispose
        ' Drops the row reference, so any property used after Dispose throws.
        _AssignmentTable = Nothing
    End Sub
End Class
