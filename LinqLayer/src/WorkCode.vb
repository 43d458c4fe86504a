' Wraps one work-code row (a valTblWorkCode entity) in typed properties that read and write that
' row directly. Getters pass each field through nz with a fallback chosen per field, and most
' setters also raise HasChanged, which WorkCodeManager.Save clears after submitting. Because the
' row object is shared rather than copied, edits made here are what the manager's data context
' sees when it submits. Setting UnitPrice also sets ChargeClient, and Dispose only drops the
' reference to the row.
Imports System.Data.SqlClient

Public Class WorkCode
    Implements IDisposable
    ''' <summary>
    ''' The entity every property reads from and writes to; when WorkCodeManager supplies it, it is
    ''' the same object its data context tracks.
    ''' </summary>
    Private _WorkCodeTable As valTblWorkCode
    ''' <summary>
    ''' Raised by the setters from Description onward and lowered by WorkCodeManager.Save; neither
    ''' constructor nor the WorkCodeTable and WorkCodeID setters touch it.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' Starts with a fresh row that no data context knows about yet; WorkCodeManager.Save inserts
    ''' it when WorkCodeID is 0.
    ''' </summary>
    Sub New()
        WorkCodeTable = New valTblWorkCode
    End Sub
    ''' <summary>
    ''' Used by WorkCodeManager for each queried row, so later edits change the tracked entity
    ''' itself.
    ''' </summary>
    Sub New(ByVal wcTable As valTblWorkCode)
        WorkCodeTable = wcTable
    End Sub
    Public Property WorkCodeTable() As valTblWorkCode
        Set(ByVal value As valTblWorkCode)
            _WorkCodeTable = value
        End Set
        Get
            Return _WorkCodeTable
        End Get
    End Property
    Public Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
        Set(ByVal value As Boolean)
            _HasChanged = value
        End Set
    End Property
    ''' <summary>
    ''' Reads back 0 for a row with no stored ID, which is the value WorkCodeManager.Save uses to
    ''' choose an insert.
    ''' </summary>
    Public Property WorkCodeID() As Integer
        Get
            Return nz(WorkCodeTable.fldWorkCodeID, 0)
        End Get
        Set(ByVal value As Integer)
            WorkCodeTable.fldWorkCodeID = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return nz(WorkCodeTable.fldWorkCodeDesc, "")
        End Get
        Set(ByVal value As String)
            WorkCodeTable.fldWorkCodeDesc = value
            _HasChanged = True
        End Set
    End Property
    Public Property Current() As Boolean
        Get
            ' A row with no stored flag reads as current, since True is the fallback here.
            Return nz(WorkCodeTable.fldCurrent, True)
        End Get
        Set(ByVal value As Boolean)
            WorkCodeTable.fldCurrent = value
            _HasChanged = True
        End Set
    End Property

    Public Property Numeric() As Double
        Get
            Return nz(WorkCodeTable.fldWorkCodeNumeric, 0)
        End Get
        Set(ByVal value As Double)
            WorkCodeTable.fldWorkCodeNumeric = value
            _HasChanged = True
        End Set
    End Property

    Public Property NumericSort() As Double
        Get
            Return nz(WorkCodeTable.fldWorkCodeNumericSort, 0)
        End Get
        Set(ByVal value As Double)
            WorkCodeTable.fldWorkCodeNumericSort = value
            _HasChanged = True
        End Set
    End Property
    Public Property LongDescription() As String
        Get
            Return nz(WorkCodeTable.fldWorkCodeLongDescription, "")
        End Get
        Set(ByVal value As String)
            WorkCodeTable.fldWorkCodeLongDescription = value
            _HasChanged = True
        End Set
    End Property
    Public Property SortOrder() As Double
        Get
            Return nz(WorkCodeTable.fldSortOrder, 0)
        End Get
        Set(ByVal value As Double)
            WorkCodeTable.fldSortOrder = value
            _HasChanged = True
        End Set
    End Property
    Public Property QBDescription() As String
        Get
            Return nz(WorkCodeTable.fldQBDescription, "")
        End Get
        Set(ByVal value As String)
            WorkCodeTable.fldQBDescription = value
            _HasChanged = True
        End Set
    End Property
    Public Property QBDirty() As Boolean
        Get
            Return nz(WorkCodeTable.fldQBDirty, False)
        End Get
        Set(ByVal value As Boolean)
            WorkCodeTable.fldQBDirty = value
            _HasChanged = True
        End Set
    End Property
    Public Property QBARAccount() As String
        Get
            Return nz(WorkCodeTable.fldARAccount, "")
        End Get
        Set(ByVal value As String)
            WorkCodeTable.fldARAccount = value
            _HasChanged = True
        End Set
    End Property
    Public Property QBCostAccount() As String
        Get
            Return nz(WorkCodeTable.fldQBCostAccount, "")
        End Get
        Set(ByVal value As String)
            WorkCodeTable.fldQBCostAccount = value
            _HasChanged = True
        End Set
    End Property
    Public Property QBAccount() As String
        Get
            Return nz(WorkCodeTable.fldQBAccount, "")
        End Get
        Set(ByVal value As String)
            WorkCodeTable.fldQBAccount = value
            _HasChanged = True
        End Set
    End Property
    Public Property QBErrorDescription() As String
        Get
            Return nz(WorkCodeTable.fldQBErrorDescription, "")
        End Get
        Set(ByVal value As String)
            WorkCodeTable.fldQBErrorDescription = value
            _HasChanged = True
        End Set
    End Property
    Public Property QBErrorNumber() As Integer
        Get
            Return nz(WorkCodeTable.fldQBErrorNumber, 0)
        End Get
        Set(ByVal value As Integer)
            WorkCodeTable.fldQBErrorNumber = value
            _HasChanged = True
        End Set
    End Property
    Public Property QBAccountDescription() As String
        Get
            Return nz(WorkCodeTable.fldQBAccountDescription, "")
        End Get
        Set(ByVal value As String)
            WorkCodeTable.fldQBAccountDescription = value
            _HasChanged = True
        End Set
    End Property
    Public Property QBCostAccountDescription() As String
        Get
            Return nz(WorkCodeTable.fldQBCostAccountDescription, "")
        End Get
        Set(ByVal value As String)
            WorkCodeTable.fldQBCostAccountDescription = value
            _HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' The fallback is 1 here, not the 0 the other numeric getters use.
    ''' </summary>
    Public Property UnitID() As Integer
        Get
            Return nz(WorkCodeTable.fldUnitID, 1)
        End Get
        Set(ByVal value As Integer)
            WorkCodeTable.fldUnitID = value
            _HasChanged = True
        End Set
    End Property
    Public Property IsTaxable() As Boolean
        Get
            Return nz(WorkCodeTable.fldIsTaxable, False)
        End Get
        Set(ByVal value As Boolean)
            WorkCodeTable.fldIsTaxable = value
            _HasChanged = True
        End Set
    End Property
    Public Property UnitPrice() As Double
        Get
            Return nz(WorkCodeTable.fldUnitPrice, 0)
        End Get
        Set(ByVal value As Double)
            WorkCodeTable.fldUnitPrice = value
            If value > 0 Then
                ChargeClient = True
            Else : ChargeClient = False
            End If
            _HasChanged = True
        End Set
    End Property
    Public Property SingleUnit() As Boolean
        Get
            Return nz(WorkCodeTable.fldSingleUnit, False)
        End Get
        Set(ByVal value As Boolean)
            WorkCodeTable.fldSingleUnit = value
            _HasChanged = True
        End Set
    End Property
    Public Property ChargeClient() As Boolean
        Get
            ' A row with no stored value reads as chargeable, since True is the fallback.
            Return nz(WorkCodeTable.fldChargeClient, True)
        End Get
        Set(ByVal value As Boolean)
            WorkCodeTable.fldChargeClient = value
            _HasChanged = True
        End Set
    End Property
    Public Property PayStaff() As Boolean
        Get
            Return nz(WorkCodeTable.fldPayStaff, False)
        End Get
        Set(ByVal value As Boolean)
            WorkCodeTable.fldPayStaff = value
            _HasChanged = True
        End Set
    End Property
    Public Property QBClassListID() As String
        Get
            Return nz(WorkCodeTable.fldQuickBooksClassListID, "")
        End Get
        Set(ByVal value As String)
            WorkCodeTable.fldQuickBooksClassListID = value
            _HasChanged = True
        End Set
    End Property
    Public Property QBEditSequence() As String
        Get
            Return nz(WorkCodeTable.fldQBEditSequence, "")
        End Get
        Set(ByVal value As String)
            WorkCodeTable.fldQBEditSequence = value
            _HasChanged = True
        End Set
    End Property
    Public Property QBHourlyListID() As String
        Get
            Return nz(WorkCodeTable.qbHourlyListID, "")
        End Get
        Set(ByVal value As String)
            WorkCodeTable.qbHourlyListID = value
            _HasChanged = True
        End Set
    End Property
    Public Property QBSalaryListID() As String
        Get
            Return nz(WorkCodeTable.qbSalaryListID, "")
        End Get
        Set(ByVal value As String)
            WorkCodeTable.qbSalaryListID = value
            _HasChanged = True
        End Set
    End Property
    Public Property PaidTimeOff() As Boolean
        Get
            ' Goes through the backing field instead of the WorkCodeTable property; both refer to
            ' the same row.
            Return nz(_WorkCodeTable.fldPaidTimeOff, False)
        End Get
        Set(ByVal value As Boolean)
            _WorkCodeTable.fldPaidTimeOff = value
            _HasChanged = True
        End Set
    End Property

    Public ReadOnly Property CanBeDeleted() As Boolean
        Get
            ' Computed on each read from the current WorkCodeID, so an unsaved code asks with ID
            ' 0.
            Return WorkCodeCanBeDeleted(WorkCodeID)
        End Get
    End Property
    ' IDisposable
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Releasing the row means any property read or write after disposal dereferences Nothing;
        ' the disposing argument does not change what happens.
        If Not Me.disposedValue Then
            Me.WorkCodeTable = Nothing
        End If
        ' Set even on repeat calls, so a second Dispose does nothing further.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
