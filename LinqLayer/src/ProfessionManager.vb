''' <summary> The professions a contact can have (valtblProfessions). </summary>
Public Class ProfessionManager
    Inherits List(Of Profession)
    Implements IDisposable

    ''' <summary>
    ''' The context is created with the manager and closed only by Dispose, and every Profession in
    ''' the list wraps a row loaded through it, so those rows stay attached to this context while
    ''' the manager lives.
    ''' </summary>
    Private db As New OfficeToolsDataContext(GetSQLConnectionString)

    Public Sub New()
        ' Loads every profession row once, sorted by its fldProfession text; the list is not
        ' refreshed later, so rows added to the table afterwards appear only in a new manager.
        For Each row In db.valTblProfessions.OrderBy(Function(x) x.fldProfession)
            Me.Add(New Profession(row))
        Next
    End Sub

    ''' <summary>Only the current professions when Current is set, else all.</summary>
    Public Sub New(ByVal Current As Boolean)
        ' With Current False, Not Current is True and OrElse skips the test, so every row passes,
        ' as in the parameterless constructor; with Current True, rows whose fldCurrent is not
        ' True are dropped.
        For Each row In db.valTblProfessions.Where(Function(x) Not Current OrElse x.fldCurrent = True).OrderBy(Function(x) x.fldProfession)
            Me.Add(New Profession(row))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Empties the list before the context closes, so a disposed manager holds no Profession
        ' objects; the removed items themselves are not disposed.
        Me.Clear()
        db.Dispose()
    End Sub
End Class

''' <summary> A profession (valtblProfessions). </summary>
Public Class Profession
    Implements IDisposable

    Public Sub New(ByVal Row As valTblProfession)
        ' Keeps the row by reference, so edits made through Description change that same row
        ' object.
        ProfessionTable = Row
    End Sub

    Private _ProfessionTable As valTblProfession
    Public Property ProfessionTable() As valTblProfession
        Get
            Return _ProfessionTable
        End Get
        Set(ByVal value As valTblProfession)
            _ProfessionTable = value
        End Set
    End Property

    Public ReadOnly Property ProfessionID() As Integer
        Get
            ' Read-only because the ID comes from the row, not from this wrapper.
            Return nz(ProfessionTable.fldProfessionID, 0)
        End Get
    End Property

    Public Property Description() As String
        Get
            Return nz(ProfessionTable.fldProfession, "")
        End Get
        Set(ByVal value As String)
            ' Writes straight into the row; nothing in this class submits it, so the change is
            ' saved only if the owning context submits.
            ProfessionTable.fldProfession = value
        End Set
    End Property


    Public Sub Dispose() Implements IDisposable.Dispose
        ' After Dispose, every property dereferences Nothing and throws, so nothing may be read or
        ' set once the object is disposed.
        _ProfessionTable = Nothing
    End Sub
End Class
