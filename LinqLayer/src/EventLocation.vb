''' <summary>
''' Wraps one valTblLocation row and exposes its columns as typed properties. Every getter passes
''' its column through Utility.nz together with a fallback value: 0, "", False or ProjectLocations.
''' Every setter writes straight into the wrapped row and sets HasChanged. EventLocationManager
''' relies on these pieces: it saves only entries whose HasChanged is True, and it treats a
''' LocationID of 0 as a row that still needs inserting. Edits stay in the row object until a
''' manager submits them.
''' </summary>
Public Class EventLocation
    Implements IDisposable

    Private _locTable As valTblLocation
#Region " New "
    Public Sub New()
        ' A new wrapper gets a fresh, unsaved row, so its LocationID stays 0 until the row is
        ' inserted and submitted.
        Me.LocationTable = New valTblLocation
    End Sub
    Public Sub New(ByVal tbl As valTblLocation)
        Me.LocationTable = tbl
    End Sub

    ''' <summary>
    ''' These numbers are the same literals EventLocationManager filters fldLocationType with (1, 2
    ''' and 3), so the two must be kept in step.
    ''' </summary>
    Public Enum Location_Type As Integer
        ProjectLocations = 1
        StorageLocation1 = 2
        MyCompanyLocations = 3
    End Enum
#End Region
#Region " Properties "
    Public Property LocationTable() As valTblLocation
        Get
            Return _locTable
        End Get
        Set(ByVal value As valTblLocation)
            _locTable = value
        End Set
    End Property
    ''' <summary>
    ''' Starts False even for a new, empty location, and nothing in this class sets it back to False
    ''' after a save.
    ''' </summary>
    Public Property HasChanged() As Boolean = False
    Public ReadOnly Property LocationID() As Integer
        Get
            ' Read-only because the database assigns the ID; a value of 0 is how the manager
            ' decides between an insert and an update.
            Return Utility.nz(_locTable.fldLocationID, 0)
        End Get
    End Property
    Public Property LocationDesc() As String
        Get
            Return Utility.nz(_locTable.fldLocationDesc, "")
        End Get
        Set(ByVal Value As String)
            _locTable.fldLocationDesc = Value
            Me.HasChanged = True
        End Set
    End Property
    Public Property Current() As Boolean
        Get
            Return Utility.nz(_locTable.fldCurrent, False)
        End Get
        Set(ByVal Value As Boolean)
            _locTable.fldCurrent = Value
            Me.HasChanged = True
        End Set
    End Property
    Public Property LocationType() As Location_Type
        Get
            ' A row with no stored type reads back as ProjectLocations.
            Return Utility.nz(_locTable.fldLocationType, Location_Type.ProjectLocations)
        End Get
        Set(ByVal Value As Location_Type)
            _locTable.fldLocationType = Value
            Me.HasChanged = True
        End Set
    End Property
    Public Property SortOrder() As Double
        Get
            Return Utility.nz(_locTable.fldSortOrder, 0)
        End Get
        Set(ByVal Value As Double)
            _locTable.fldSortOrder = Value
            Me.HasChanged = True
        End Set
    End Property
    Public Property Capacity() As Integer
        Get
            Return Utility.nz(_locTable.fldCapacity, 0)
        End Get
        Set(ByVal Value As Integer)
            _locTable.fldCapacity = Value
            Me.HasChanged = True
        End Set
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
