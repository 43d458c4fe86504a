''' <summary>
''' MileageLineItem wraps one tblTimeCardMileage row and reads and writes its fields through typed
''' properties, and each setter marks the item as changed. MileageLineItemManager fills a list of
''' these items through its own OfficeToolsDataContext. It loads every mileage row, or the rows of
''' one time card, or the rows of all time cards on one invoice. Saving queues rows whose MileageID
''' is 0 for insert and then submits through that same context. Items should therefore be saved by
''' the manager that loaded them, and the manager must be disposed to release the context.
''' </summary>
Public Class MileageLineItem
    ''' <summary>
    ''' _HasChanged starts False, and only the property setters below set it True; no member here
    ''' resets it.
    ''' </summary>
    Private _MileageTable As tblTimeCardMileage, _HasChanged As Boolean = False

    Sub New()
        ' A fresh row has no ID yet, so MileageID reads 0 until it is stored, and that 0 is how
        ' Save decides to insert it.
        MileageTable = New tblTimeCardMileage
    End Sub

    Sub New(ByVal mileTable As tblTimeCardMileage)
        ' Wraps an existing row without marking it changed.
        _MileageTable = mileTable
    End Sub

    Public Property MileageTable() As LinqLayer.tblTimeCardMileage
        Get
            Return _MileageTable
        End Get
        Set(ByVal value As LinqLayer.tblTimeCardMileage)
            _MileageTable = value
        End Set
    End Property


    ReadOnly Property MileageID() As Integer
        Get
            Return nz(MileageTable.fldTCMileageID, 0)
        End Get

    End Property

    ''' <summary>
    ''' With no As clause, this property returns Object that holds a Boolean.
    ''' </summary>
    ReadOnly Property HasChanged()
        Get
            Return _HasChanged
        End Get

    End Property

    Property TimeCardID() As Integer
        Get
            Return nz(MileageTable.fldTCMileageTimeCardID, 0)
        End Get
        Set(ByVal value As Integer)
            MileageTable.fldTCMileageTimeCardID = value
            _HasChanged = True
        End Set
    End Property

    Property MileageStart() As Integer
        Get
            Return nz(MileageTable.fldTCMileageStart, 0)
        End Get
        Set(ByVal value As Integer)
            MileageTable.fldTCMileageStart = value
            _HasChanged = True
        End Set
    End Property

    Property MileageStop() As Integer
        Get
            Return nz(MileageTable.fldTCMileageStop, 0)
        End Get
        Set(ByVal value As Integer)
            MileageTable.fldTCMileageStop = value
            _HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' The total is stored exactly as given; nothing here derives it from MileageStart and
    ''' MileageStop.
    ''' </summary>
    Property MileageTotal() As Integer
        Get
            Return nz(MileageTable.fldTCMileageTotal, 0)
        End Get
        Set(ByVal value As Integer)
            MileageTable.fldTCMileageTotal = value
            _HasChanged = True
        End Set
    End Property

    Property CostPerMile() As Double
        Get
            Return nz(MileageTable.fldTCMileageCostPerMile, 0)
        End Get
        Set(ByVal value As Double)
            ' The Double is converted with CDec before it is written to the row, and the getter
            ' hands it back as a Double.
            MileageTable.fldTCMileageCostPerMile = CDec(value)
            _HasChanged = True
        End Set
    End Property

    Property FlatRageCost() As Double
        Get
            Return nz(MileageTable.fldTCMileageFlatRate, 0)
        End Get
        Set(ByVal value As Double)
            MileageTable.fldTCMileageFlatRate = CDec(value)
            _HasChanged = True
        End Set
    End Property


    Property Billable() As Boolean
        Get
            Return nz(MileageTable.fldTCMileageBillable, False)
        End Get
        Set(ByVal value As Boolean)
            MileageTable.fldTCMileageBillable = value
            _HasChanged = True

        End Set
    End Property

    Property Reimbursable() As Boolean
        Get
            Return nz(MileageTable.fldTCMileageReimbursable, False)
        End Get
        Set(ByVal value As Boolean)
            MileageTable.fldTCMileageReimbursable = value
            _HasChanged = True

        End Set
    End Property

End Class

Public Class MileageLineItemManager
    Inherits System.Collections.Generic.List(Of MileageLineItem)
    Implements IDisposable

    ''' <summary>
    ''' Each manager opens its own context, and the rows queried through it are tracked by it, so
    ''' later SubmitChanges calls on db also write edits made through the item setters.
    ''' </summary>
    Private db As New OfficeToolsDataContext(GetSQLConnectionString), disposedValue As Boolean = False
    Sub New()
        MyBase.New()
        For Each tblTClineItem In (From x In db.tblTimeCardMileages Select x)
            Me.Add(New MileageLineItem(tblTClineItem))
        Next

    End Sub
    ''' <summary>
    ''' ItemType decides what ItemID means: a time card ID is loaded directly, and any other value
    ''' is treated as an invoice ID.
    ''' </summary>
    Sub New(ByVal ItemID As Integer, ByVal ItemType As ItemIDType)
        If ItemType = MileageLineItemManager.ItemIDType.TimeCard Then
            GetLineItems(ItemID)
        Else
            ' Loads a full InvoiceManager and filters it in memory; Exit For stops after the first
            ' invoice with this ID, and an unknown ID leaves the list empty.
            Dim ivm As New InvoiceManager
            For Each iv In (From x In ivm Where x.InvoiceID = ItemID)
                For Each tc In iv.InvoiceTimeCards
                    ' Line items from each time card on the invoice are appended in the order the
                    ' time cards are listed.
                    GetLineItems(tc.TimeCardID)
                Next
                Exit For
            Next

        End If


    End Sub

    Public Enum ItemIDType
        Invoice
        TimeCard
    End Enum

    Private Sub GetLineItems(ByVal TimeCardID As Integer)
        ' A time card with no mileage rows adds nothing, and earlier items stay in place.
        For Each tblTClineItem In (From x In db.tblTimeCardMileages Where x.fldTCMileageTimeCardID = TimeCardID)
            Me.Add(New MileageLineItem(tblTClineItem))
        Next

    End Sub

    Private Sub Save(ByVal MileageItem As MileageLineItem)
        If MileageItem.MileageID = 0 Then
            ' Only unsaved rows (ID 0) are queued for insert, while SubmitChanges also sends
            ' pending edits to every other row that db tracks, not just this item.
            db.tblTimeCardMileages.InsertOnSubmit(MileageItem.MileageTable)
        End If
        db.SubmitChanges()
    End Sub

    Private Sub Save()
        For Each MileageItem In Me

            ' Same insert rule for each item, followed by a single SubmitChanges for the whole
            ' list.
            If MileageItem.MileageID = 0 Then
                db.tblTimeCardMileages.InsertOnSubmit(MileageItem.MileageTable)
            End If
        Next
        db.SubmitChanges()
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The flag makes repeat calls harmless, and the context is disposed only when the call
        ' comes from Dispose().
        If Not Me.disposedValue Then
            If disposing Then
                db.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable overloads of this method.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class
