''' <summary> The entity types a contact can have (valtblEntityTypes). </summary>
Public Class EntityTypeManager
    Inherits List(Of EntityType)
    Implements IDisposable

    ''' <summary>
    ''' The context is kept open as long as the list, and Dispose releases it.
    ''' </summary>
    Private db As New OfficeToolsDataContext(GetSQLConnectionString)

    Public Sub New()
        ' Types are read once, sorted alphabetically by their name text.
        For Each row In db.valTblEntityTypes.OrderBy(Function(x) x.fldEntityType)
            Me.Add(New EntityType(row))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The list is cleared before the context is disposed. The items' own Dispose is not
        ' called.
        Me.Clear()
        db.Dispose()
    End Sub
End Class

''' <summary> An entity type (valtblEntityTypes). </summary>
Public Class EntityType
    Implements IDisposable

    Public Sub New(ByVal Row As valTblEntityType)
        ' The row object itself is wrapped, so setting Description edits that row.
        EntityTypeTable = Row
    End Sub

    Private _EntityTypeTable As valTblEntityType
    Public Property EntityTypeTable() As valTblEntityType
        Get
            Return _EntityTypeTable
        End Get
        Set(ByVal value As valTblEntityType)
            _EntityTypeTable = value
        End Set
    End Property

    ''' <summary>
    ''' There is no setter, so the key can come only from the row.
    ''' </summary>
    Public ReadOnly Property EntityTypeID() As Integer
        Get
            Return nz(EntityTypeTable.fldEntityTypeID, 0)
        End Get
    End Property

    Public Property Description() As String
        Get
            Return nz(EntityTypeTable.fldEntityType, "")
        End Get
        Set(ByVal value As String)
            EntityTypeTable.fldEntityType = value
        End Set
    End Property


    Public Sub Dispose() Implements IDisposable.Dispose
        ' Any property read after this throws, because the row reference is Nothing.
        _EntityTypeTable = Nothing
    End Sub
End Class
