' Holds one business relationship type row in memory. The constructor reads the row with the given
' ID through a short-lived data context and copies its fields, replacing nulls with defaults. Save
' later opens a new context and writes the current property values back to the row with the same
' RelationID. No context is held between calls, so the object can be edited and saved at any later
' time. If no row matches the ID, the fields keep their initial values.
Imports System
Public Class RelationshipType
    Implements IDisposable
    Private _RelationID As Integer
    Private _Desc As String = ""
    Private _SortOrder As Integer
    Private _Notes As String = ""
    Private _Current As Boolean = False
    Private disposedValue As Boolean = False        ' To detect redundant calls

    Sub New(ByVal RelationshipTypeID As Integer)

        Using db As New OfficeToolsDataContext(Utility.GetSQLConnectionString)
            Dim query = From x In db.valTblBusinessRelationships
                        Where x.fldBusinessRelationID = RelationshipTypeID
            ' If several rows matched, each would overwrite the fields set by the one before it.
            For Each i As valTblBusinessRelationship In query
                RelationID = i.fldBusinessRelationID
                RelationDescription = Utility.nz(i.fldBusinessRelationDesc, "")
                ' A null sort order in the row is read as 1000.
                SortOrder = Utility.nz(i.fldSortOrder, 1000)
                Notes = Utility.nz(i.fldNotes, "")
                Current = Utility.nz(i.fldCurrent, False)

            Next
        End Using
    End Sub
    Public Property Current() As Boolean
        Get
            Return _Current
        End Get
        Set(ByVal value As Boolean)
            _Current = value
        End Set
    End Property
    Public Property RelationID() As Integer
        Get
            Return Utility.nz(_RelationID, 0)
        End Get
        Set(ByVal value As Integer)
            _RelationID = value
        End Set
    End Property
    ''' <summary>
    ''' The property is typed As Object but stored in a String field. The setter's assignment
    ''' converts a non-string value to its string form.
    ''' </summary>
    Public Property RelationDescription As Object
        Get
            Return Utility.nz(_Desc, "")
        End Get
        Set(ByVal value As Object)
            _Desc = value
        End Set
    End Property
    Public Property SortOrder() As Integer
        Get
            Return Utility.nz(_SortOrder, 1000)
        End Get
        Set(ByVal value As Integer)
            _SortOrder = value
        End Set
    End Property
    Public Property Notes() As String
        Get
            Return Utility.nz(_Notes, "")
        End Get
        Set(ByVal value As String)
            _Notes = value
        End Set
    End Property

    Sub Save()
        Using db As New OfficeToolsDataContext(Utility.GetSQLConnectionString)
            Dim query = From x In db.valTblBusinessRelationships
                        Where x.fldBusinessRelationID = Me.RelationID
            For Each i As valTblBusinessRelationship In query
                i.fldBusinessRelationDesc = RelationDescription
                i.fldSortOrder = SortOrder
                i.fldNotes = Notes
                i.fldCurrent = Current
            Next
            db.SubmitChanges()
        End Using
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Only the two string fields are dropped here, because this class holds no data
            ' context between calls.
            _Notes = Nothing
            _Desc = Nothing

        End If
        Me.disposedValue = True
    End Sub
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
