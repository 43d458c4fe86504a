''' <summary>
''' Wraps one tblTimeCard row as an editable time card. Every property reads its column through nz,
''' so a null column comes back as 0, False, an empty string or NullDate, and every setter writes
''' the column and sets HasChanged. Billing values are linked: setting WorkCodeID sets Billable,
''' which looks up the rate and derives BillableTime from TotalTime. The rate, time and markup
''' setters raise private events that this same class handles synchronously, recomputing the cached
''' BillableAmount and keeping markup hours and markup dollars consistent. Start and end time
''' strings are parsed from user input and refresh TotalTime, line items load lazily once the card
''' has an ID, and Dispose drops the row reference.
''' </summary>
Public Class TimeCard
    Implements IDisposable

#Region "Declarations"

    ''' <summary>
    ''' Raised after billable time, rate or markup changes and handled synchronously by
    ''' OnRefreshAmount. Being private, only this class can raise it or subscribe to it.
    ''' </summary>
    Private Event RefreshAmount()
    ''' <summary>
    ''' Raised by the MarkUpHrs setter; OnMarkupHoursChanged turns the hours into markup dollars at
    ''' the current rate.
    ''' </summary>
    Private Event MarkupHrsChanged()
    ''' <summary>
    ''' Raised by the MarkUpDollars setter; OnMarkupDollarsChanged clears the hours so the refresh
    ''' derives them from the dollars.
    ''' </summary>
    Private Event MarkupDollarsChanged()

    ''' <summary>
    ''' The wrapped row. Every field-backed property dereferences it, so it must be set before any
    ''' of them is used, and Dispose clears it.
    ''' </summary>
    Private _TimeCardTable As tblTimeCard
    ''' <summary>
    ''' Dirty flag behind HasChanged. It starts False, but the parameterless constructor goes
    ''' through the EmployeeID setter, so a brand-new card is already marked changed.
    ''' </summary>
    Private _HasChanged As Object = False
    Private ManualBillable As Object = False

#End Region

#Region "Constructors/Destructors"

    ''' <summary>
    ''' Builds a new row for the current user with the invoice code defaulted and the creation stamp
    ''' filled. The closing RefreshAmount runs OnRefreshAmount on the fresh row, so BillableAmount
    ''' starts at 0 and the markup columns are zeroed whenever the rate column is still 0 or null.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Initializes a new timecard entry
        TimeCardTable = New tblTimeCard
        'Insert standard values

        'The employee ID will just start as the current user
        EmployeeID = GetEmployeeID()

        'Default the invoice code ID
        TimeCardTable.fldTimeCardInvoiceCodeID = UNASSIGNED

        'Added dates/times
        TimeCardTable.fldCreatedDate = DateTime.Now
        TimeCardTable.fldCreatedBy = GetEmployeeID()

        RaiseEvent RefreshAmount()
    End Sub

    ''' <summary>
    ''' Wraps an existing row. A null invoice code is the only column repaired here; it becomes
    ''' UNASSIGNED and the card is marked changed, so callers can see the row now differs from what
    ''' was loaded.
    ''' </summary>
    Public Sub New(ByVal tcTable As tblTimeCard)
        MyBase.New()

        TimeCardTable = tcTable
        If tcTable.fldTimeCardInvoiceCodeID Is Nothing Then
            tcTable.fldTimeCardInvoiceCodeID = UNASSIGNED
            HasChanged = True
        End If

        ' Recomputes BillableAmount from the loaded time, rate and markup dollars, and rewrites
        ' the markup hours column from them without marking the card changed.
        RaiseEvent RefreshAmount()
    End Sub

#End Region

#Region "Properties"

    Public Property TimeCardTable() As tblTimeCard
        Get
            Return _TimeCardTable
        End Get
        Set(ByVal value As tblTimeCard)
            _TimeCardTable = value
        End Set
    End Property

    ''' <summary>
    ''' Set True by every column setter. Nothing in this class sets it back to False, and the event
    ''' handlers write columns directly, so their recalculations never touch it.
    ''' </summary>
    Public Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
        Set(ByVal value As Boolean)
            _HasChanged = value
        End Set
    End Property

    Public Property TimeCardID() As Integer
        Get
            ' A null ID reads as 0. ExpenseItems and MileageItems treat 0 as a card with no line
            ' items to load yet.
            Return nz(_TimeCardTable.fldTimeCardID, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldTimeCardID = value
            HasChanged = True
        End Set
    End Property

    Public Property ContactID() As Integer
        Get
            Return CInt(nz(_TimeCardTable.fldTimeCardContactID, 0))
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldTimeCardContactID = value
            HasChanged = True
        End Set
    End Property

    Public Property InvoiceID() As Integer
        Get
            Return CInt(nz(_TimeCardTable.fldTimeCardInvoiceID, 0))
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldTimeCardInvoiceID = value
            HasChanged = True
        End Set
    End Property

    Public Property EmployeeID() As Integer
        Get
            Return CInt(nz(_TimeCardTable.fldTimeCardEmployeeID, 0))
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldTimeCardEmployeeID = value
            HasChanged = True
        End Set
    End Property

    Public Property ProjectID() As Integer
        Get
            Return nz(_TimeCardTable.fldTimeCardProjectID, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldTimeCardProjectID = value
            HasChanged = True
        End Set
    End Property

    Public Property WorkCodeID() As Integer
        Get
            Return nz(_TimeCardTable.fldTimeCardWorkCodeID, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldTimeCardWorkCodeID = value
            ' The work code is written before Billable is set because the Billable setter reads
            ' WorkCodeID to look up the rate. Swapping these lines would price the card with the
            ' previous work code.
            Billable = WorkCodeIsBillable(value)
            HasChanged = True
        End Set
    End Property

    Public Property StartTime() As DateTime
        Get
            Return nz(_TimeCardTable.fldTimeCardStartTime, NullDate)
        End Get
        Set(ByVal value As DateTime)
            _TimeCardTable.fldTimeCardStartTime = value
            HasChanged = True
        End Set
    End Property

    Public Property EndTime() As DateTime
        Get
            Return nz(_TimeCardTable.fldTimeCardEndTime, NullDate)
        End Get
        Set(ByVal value As DateTime)
            _TimeCardTable.fldTimeCardEndTime = value
            HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Setting TotalTime does not touch BillableTime. Billable time is copied from it only when
    ''' Billable is assigned, directly or through WorkCodeID.
    ''' </summary>
    Public Property TotalTime() As Double
        Get
            Return nz(_TimeCardTable.fldTimeCardTotalTime, 0)
        End Get
        Set(ByVal value As Double)
            _TimeCardTable.fldTimeCardTotalTime = value
            HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Because the setter keeps only the date part, a value carrying 14:30 is stored at midnight of
    ''' the same day. Comparisons against other card dates therefore ignore the time.
    ''' </summary>
    Public Property TimeCardDate() As DateTime
        Get
            Return nz(_TimeCardTable.fldTimeCardDate, NullDate)
        End Get
        Set(ByVal value As DateTime)
            'this should only set the date portion of a date
            _TimeCardTable.fldTimeCardDate = value.Date
            HasChanged = True
        End Set
    End Property

    Public Property Note() As String
        Get
            Return nz(_TimeCardTable.fldTimeCardNote, "")
        End Get
        Set(ByVal value As String)
            _TimeCardTable.fldTimeCardNote = value
            HasChanged = True
        End Set
    End Property

    Public Property BillableTime() As Double
        Get
            Return nz(_TimeCardTable.fldTimeCardBillableTime, 0)
        End Get
        Set(ByVal value As Double)
            _TimeCardTable.fldTimeCardBillableTime = value
            HasChanged = True
            ' The refresh runs after the write, so BillableAmount uses the new time. Markup
            ' dollars stay fixed and markup hours are recomputed against the current rate.
            RaiseEvent RefreshAmount()
        End Set
    End Property


    ''' <summary>
    ''' The setter writes the column, then branches on the value read back. When True, the rate
    ''' comes from the work code (one refresh), then BillableTime is copied from TotalTime (a second
    ''' refresh with both new values). When False, billable time is zeroed without an event and the
    ''' rate set to 0, whose refresh zeroes the amount and both markup columns.
    ''' CalculateBillableTime then writes 0 again. Example: TotalTime 2.5, work code rate 60 and no
    ''' markup give BillableAmount 150.
    ''' </summary>
    Public Property Billable() As Boolean
        Get
            Return nz(_TimeCardTable.fldTimeCardBillable, False)
        End Get
        Set(ByVal value As Boolean)
            _TimeCardTable.fldTimeCardBillable = value

            ' Autobill known work codes
            If Billable Then
                ' Sets billable rate
                BillableRate = GetWorkCodeBillableRate(WorkCodeID)
                ' Calculates billable time
                CalculateBillableTime()
            Else
                ' Set billable time to 0, will be recalculated later
                _TimeCardTable.fldTimeCardBillableTime = 0
                ' Reset billable rate
                BillableRate = 0
                ' Recalculate billable time
                CalculateBillableTime()
            End If

            HasChanged = True
        End Set
    End Property

    Public Property BillableRate() As Double
        Get
            Return nz(_TimeCardTable.fldTimeCardBillableRate, 0)
        End Get
        Set(ByVal value As Double)
            _TimeCardTable.fldTimeCardBillableRate = value
            HasChanged = True
            ' A rate change keeps markup dollars and rescales markup hours. With markup dollars
            ' 30, moving the rate from 60 to 30 turns 0.5 markup hours into 1.0.
            RaiseEvent RefreshAmount()
        End Set
    End Property

    Public Property PayPeriod() As DateTime
        Get
            Return nz(_TimeCardTable.fldTimeCardPayPeriod, NullDate)
        End Get
        Set(ByVal value As DateTime)
            _TimeCardTable.fldTimeCardPayPeriod = value
            HasChanged = True
        End Set
    End Property

    Public Property Reconciled() As Boolean
        Get
            Return nz(_TimeCardTable.fldTimeCardReconciled, False)
        End Get
        Set(ByVal value As Boolean)
            _TimeCardTable.fldTimeCardReconciled = value
            HasChanged = True
        End Set
    End Property

    Public Property InvoiceCodeID() As Integer
        Get
            Return nz(_TimeCardTable.fldTimeCardInvoiceCodeID, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldTimeCardInvoiceCodeID = value
            HasChanged = True
        End Set
    End Property

    Public Property Invoiced() As Boolean
        Get
            Return nz(_TimeCardTable.fldTimeCardInvoiced, False)
        End Get
        Set(ByVal value As Boolean)
            _TimeCardTable.fldTimeCardInvoiced = value
            HasChanged = True
        End Set
    End Property

    Public Property MarkUpHrs() As Double
        Get
            Return nz(_TimeCardTable.fldTimeCardMarkUpHrs, 0)
        End Get
        Set(ByVal value As Double)
            _TimeCardTable.fldTimeCardMarkUpHrs = value
            HasChanged = True
            ' The handler turns the hours into dollars at the current rate, and the refresh then
            ' derives the hours back from those dollars. The hours survive only while BillableRate
            ' is nonzero.
            RaiseEvent MarkupHrsChanged()
        End Set
    End Property

    Public Property MarkUpDollars() As Double
        Get
            Return nz(_TimeCardTable.fldTimeCardMarkUpDollars, 0)
        End Get
        Set(ByVal value As Double)
            _TimeCardTable.fldTimeCardMarkUpDollars = value
            HasChanged = True
            ' The handler clears the hours, and the refresh recomputes them as dollars divided by
            ' rate. With rate 0, the refresh zeroes the dollars as well.
            RaiseEvent MarkupDollarsChanged()
        End Set
    End Property

    Public Property Expense() As Boolean
        Get
            Return nz(_TimeCardTable.fldTimeCardExpense, False)
        End Get
        Set(ByVal value As Boolean)
            _TimeCardTable.fldTimeCardExpense = value
            HasChanged = True
        End Set
    End Property

    Public Property Mileage() As Boolean
        Get
            Return nz(_TimeCardTable.fldTimeCardMileage, False)
        End Get
        Set(ByVal value As Boolean)
            _TimeCardTable.fldTimeCardMileage = value
            HasChanged = True
        End Set
    End Property

    Public Property StatusID() As Integer
        Get
            Return nz(_TimeCardTable.fldStatusID, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldStatusID = value
            HasChanged = True
        End Set
    End Property

    Public Property InvoiceThisCard() As Boolean
        Get
            Return nz(_TimeCardTable.fldTimeCardInvoiceThisCard, False)
        End Get
        Set(ByVal value As Boolean)
            _TimeCardTable.fldTimeCardInvoiceThisCard = value
            HasChanged = True
        End Set
    End Property

    Public Property WCNumericID() As Integer
        Get
            Return nz(_TimeCardTable.fldTimeCardWCNumericID, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldTimeCardWCNumericID = value
            HasChanged = True
        End Set
    End Property

    Public Property ProjectStatusID() As Integer
        Get
            Return nz(_TimeCardTable.fldProjectStatusID, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldProjectStatusID = value
            HasChanged = True
        End Set
    End Property

    Public Property HistoryID() As Integer
        Get
            Return nz(_TimeCardTable.fldHistoryID, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldHistoryID = value
            HasChanged = True
        End Set
    End Property

    Public Property TimeCardSource() As Integer
        Get
            Return nz(_TimeCardTable.fldTimeCardSource, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldTimeCardSource = value
            HasChanged = True
        End Set
    End Property

    Public Property TimeCardSourceID() As Integer
        Get
            Return nz(_TimeCardTable.fldTimeCardSourceID, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldTimeCardSourceID = value
            HasChanged = True
        End Set
    End Property

    Public Property Imported() As Boolean
        Get
            Return nz(_TimeCardTable.fldImported, False)
        End Get
        Set(ByVal value As Boolean)
            _TimeCardTable.fldImported = value
            HasChanged = True
        End Set
    End Property

    Public Property ImportDate() As DateTime
        Get
            Return nz(_TimeCardTable.fldImportDate, NullDate)
        End Get
        Set(ByVal value As DateTime)
            _TimeCardTable.fldImportDate = value
            HasChanged = True
        End Set
    End Property

    Public Property StaffCost() As Double
        Get
            Return nz(_TimeCardTable.fldTimeCardStaffCost, 0)
        End Get
        Set(ByVal value As Double)
            _TimeCardTable.fldTimeCardStaffCost = value
            HasChanged = True
        End Set
    End Property

    Public Property StaffEditingID() As Integer
        Get
            Return nz(_TimeCardTable.fldStaffEditingID, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldStaffEditingID = value
            HasChanged = True
        End Set
    End Property

    Public Property CreatedDate() As DateTime
        Get
            Return nz(_TimeCardTable.fldCreatedDate, NullDate)
        End Get
        Set(ByVal value As DateTime)
            _TimeCardTable.fldCreatedDate = value
            HasChanged = True
        End Set
    End Property

    Public Property CreatedBy() As Integer
        Get
            Return nz(_TimeCardTable.fldCreatedBy, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldCreatedBy = value
            HasChanged = True
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            Return nz(_TimeCardTable.fldModifiedDate, NullDate)
        End Get
        Set(ByVal value As DateTime)
            _TimeCardTable.fldModifiedDate = value
            HasChanged = True
        End Set
    End Property

    Public Property ModifiedBy() As Integer
        Get
            Return nz(_TimeCardTable.fldModifiedBy, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldModifiedBy = value
            HasChanged = True
        End Set
    End Property

    Public Property StaffRate() As Double
        Get
            Return nz(_TimeCardTable.fldTimeCardStaffRate, 0)
        End Get
        Set(ByVal value As Double)
            _TimeCardTable.fldTimeCardStaffRate = value
            HasChanged = True
        End Set
    End Property

    Public Property Payable() As Boolean
        Get
            Return nz(_TimeCardTable.fldTimeCardPayable, False)
        End Get
        Set(ByVal value As Boolean)
            _TimeCardTable.fldTimeCardPayable = value
            HasChanged = True
        End Set
    End Property

    Public Property SentToPayable() As Boolean
        Get
            Return nz(_TimeCardTable.fldSentToPayable, False)
        End Get
        Set(ByVal value As Boolean)
            _TimeCardTable.fldSentToPayable = value
            HasChanged = True
        End Set
    End Property

    Public Property QBErrorDescription() As String
        Get
            Return nz(_TimeCardTable.fldQBErrorDescription, "")
        End Get
        Set(ByVal value As String)
            _TimeCardTable.fldQBErrorDescription = value
            HasChanged = True
        End Set
    End Property

    Public Property BillID() As Integer
        Get
            Return nz(_TimeCardTable.fldBillID, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldBillID = value
            HasChanged = True
        End Set
    End Property

    Public Property BillLineID() As Integer
        Get
            Return nz(_TimeCardTable.fldBillLineID, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldBillLineID = value
            HasChanged = True
        End Set
    End Property

    Public Property BillDateTime() As DateTime
        Get
            Return nz(_TimeCardTable.fldBillDateTime, NullDate)
        End Get
        Set(ByVal value As DateTime)
            _TimeCardTable.fldBillDateTime = value
            HasChanged = True
        End Set
    End Property

    Public Property PayableTime() As Double
        Get
            Return nz(_TimeCardTable.fldTimeCardPayableTime, 0)
        End Get
        Set(ByVal value As Double)
            _TimeCardTable.fldTimeCardPayableTime = value
            HasChanged = True
        End Set
    End Property

    Public Property EventStatusID() As Integer
        Get
            Return nz(_TimeCardTable.fldEventStatusID, 0)
        End Get
        Set(ByVal value As Integer)
            _TimeCardTable.fldEventStatusID = value
            HasChanged = True
        End Set
    End Property

    Public Property IsTaxable() As Boolean
        Get
            Return nz(_TimeCardTable.fldIsTaxable, False)
        End Get
        Set(ByVal value As Boolean)
            _TimeCardTable.fldIsTaxable = value
            HasChanged = True
        End Set
    End Property

    Public Property Audit() As String
        Get
            Return nz(_TimeCardTable.fldAudit, "")
        End Get
        Set(ByVal value As String)
            _TimeCardTable.fldAudit = value
            HasChanged = True
        End Set
    End Property

    Public Property QBDirty() As Boolean
        Get
            Return nz(_TimeCardTable.fldQBDirty, False)
        End Get
        Set(ByVal value As Boolean)
            _TimeCardTable.fldQBDirty = value
            HasChanged = True
        End Set
    End Property

    Public Property StartTimeString() As String
        Get
            Dim dteTime As DateTime
            ' Grabs time from Starttime
            dteTime = nz(_TimeCardTable.fldTimeCardStartTime, NullDate)

            ' NullDate stands for an unset time and displays as an empty string; otherwise only
            ' the time-of-day part is formatted.
            If dteTime = NullDate Then Return "" Else Return dteTime.ToShortTimeString
        End Get

        Set(ByVal value As String)
            Dim dteTime As DateTime

            ' See if the value the user entered is really a time
            Try
                ' dteTime starts at NullDate before ValidateTime is consulted. Only when
                ' ValidateTime returns True is dteTime written to StartTime.
                dteTime = NullDate
                ' TotalTime is recomputed only when the other end is already set. DateDiff counts
                ' minute boundaries, which are divided by 60 and rounded to two places, so 9:00 to
                ' 10:20 gives 80 minutes and 1.33 hours; an end before the start gives a negative
                ' total.
                If ValidateTime(value, dteTime, Nothing) Then
                    ' Puts the time in starttime column
                    StartTime = dteTime
                    ' Get total hours
                    If EndTime <> NullDate Then TotalTime = Math.Round(DateDiff(DateInterval.Minute, StartTime, EndTime) / 60, 2)
                End If
            Catch ex As Exception
                ' Any exception from parsing or from the setters is shown in a message box and
                ' swallowed, so assigning this property does not throw. A string ValidateTime
                ' rejects leaves StartTime and TotalTime as they were.
                MsgBox(ex.Message)
            End Try
        End Set
    End Property

    Public Property EndTimeString() As String
        Get
            Dim dteTime As DateTime
            ' Grabs time from Endtime
            dteTime = nz(_TimeCardTable.fldTimeCardEndTime, NullDate)

            If dteTime = NullDate Then Return "" Else Return dteTime.ToShortTimeString
        End Get

        Set(ByVal value As String)
            Dim dteTime As DateTime

            ' See if the value the user entered is really a time
            Try
                dteTime = NullDate
                ' Mirrors StartTimeString: EndTime is stored first, so the total below uses the
                ' new end.
                If ValidateTime(value, dteTime, Nothing) Then
                    ' Puts the time in endtime column
                    EndTime = dteTime
                    ' Get total hours
                    If StartTime <> NullDate Then TotalTime = Math.Round(DateDiff(DateInterval.Minute, StartTime, EndTime) / 60, 2)
                End If
            Catch ex As Exception
                ' Same handling as StartTimeString: the message is shown and the exception goes no
                ' further.
                MsgBox(ex.Message)
            End Try
        End Set
    End Property

#End Region

#Region "Variables"

    Private _MyManager As TimeCardManager

    Public Property MyManager() As TimeCardManager
        Get
            Return _MyManager
        End Get
        Set(ByVal value As TimeCardManager)
            _MyManager = value
        End Set
    End Property

    ''' <summary>
    ''' Backing value for BillableAmount. It is not a column of the row and is written only by
    ''' OnRefreshAmount, so edits made directly through TimeCardTable do not update it.
    ''' </summary>
    Private _Amount As Double = 0


    Public ReadOnly Property BillableAmount() As Double
        Get
            Return _Amount
        End Get
    End Property

    ''' <summary>
    ''' Short display code: E, M, E\M when both flags are set, or an empty string when neither is.
    ''' </summary>
    Public ReadOnly Property ExpenseOrMileage() As String
        Get
            Dim strReturn As String = ""

            If Expense Then strReturn &= "E"

            If Mileage Then
                If Expense Then strReturn &= "\"
                strReturn &= "M"
            End If

            Return strReturn
        End Get
    End Property

    Public Property ContactNameString() As String
        Get
            Return GetCompanyName(ContactID)
        End Get
        Set(ByVal value As String)
            ' The result of GetContactID is held in a String and compared with 0 through VB's
            ' implicit conversion. Only a positive ID is assigned, so an unmatched name leaves
            ' ContactID unchanged.
            Dim id As String = GetContactID(value)
            If id > 0 Then
                'just say contactID = this, let the
                ' validation system sort out the 
                ' conversion/linked stuff
                ContactID = id
            End If
        End Set
    End Property

    Public ReadOnly Property AccountNumberString() As String
        Get
            If ContactID > 0 Then
                ' A new ContactNameManager is built on every read, and the account number of its
                ' first entry is used. A zero ContactID or an empty result gives an empty string.
                Dim contactManager As New ContactNameManager(ContactID)
                If contactManager.Count > 0 Then
                    Return contactManager(0).AccountNumber
                Else : Return ""
                End If
            Else : Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property ProjectDescription() As String
        Get
            Return GetProjectDisplayAs(ProjectID)
        End Get
    End Property

    Public ReadOnly Property WorkCodeDescription() As String
        Get
            Return GetWorkCodeDescription(WorkCodeID)
        End Get
    End Property

    Public ReadOnly Property EmployeeNameString() As String
        Get
            Return GetStaffFullName(EmployeeID)
        End Get
    End Property

#End Region

#Region "Expense Line Item Items"

    Private _Expenses As ExpenseLineItemManager

    Public Property ExpenseItems() As ExpenseLineItemManager
        Get
            ' The items are loaded once and cached. While TimeCardID is 0 the property returns
            ' Nothing without caching, so a read after the card gets its ID will load; callers
            ' must handle Nothing.
            If _Expenses Is Nothing Then
                If Not TimeCardID = 0 Then
                    _Expenses = New ExpenseLineItemManager(TimeCardID, ExpenseLineItemManager.ItemIDType.TimeCard)
                    Return _Expenses
                Else : Return Nothing
                End If
            Else
                Return _Expenses
            End If
        End Get
        Set(ByVal value As ExpenseLineItemManager)
            _Expenses = value
        End Set
    End Property

    Private _Mileage As MileageLineItemManager

    Public Property MileageItems() As MileageLineItemManager
        Get
            ' Same lazy, cached load as ExpenseItems, keyed by TimeCardID, and Nothing until the
            ' card has an ID.
            If _Mileage Is Nothing Then
                If Not TimeCardID = 0 Then
                    _Mileage = New MileageLineItemManager(TimeCardID, MileageLineItemManager.ItemIDType.TimeCard)
                    Return _Mileage
                Else : Return Nothing
                End If
            Else
                Return _Mileage
            End If
        End Get
        Set(ByVal value As MileageLineItemManager)
            _Mileage = value
        End Set
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Goes through the BillableTime setter, so each call also marks the card changed and triggers
    ''' an amount refresh.
    ''' </summary>
    Private Sub CalculateBillableTime()
        ' Calculates billable time depending on whether the card is billable
        If Billable Then
            BillableTime = TotalTime
        Else
            BillableTime = 0
        End If
    End Sub

    ''' <summary>
    ''' Runs synchronously inside the MarkUpHrs setter. The hours become dollars at the current
    ''' rate, and the refresh then divides those dollars by the rate to restore the hours. Example:
    ''' 1.5 hours at rate 80 stores 120 dollars; the refresh writes 1.5 hours back and sets the
    ''' amount to BillableTime × 80 + 120. Columns are written directly, so no further events fire.
    ''' </summary>
    Private Sub OnMarkupHoursChanged() Handles Me.MarkupHrsChanged
        ' Markup hours input is provided - we need to calculate Markup dollars

        Dim dblMarkupAmount As Double = MarkUpHrs * BillableRate

        ' Clean the existing value:
        TimeCardTable.fldTimeCardMarkUpHrs = 0.0

        ' Record the new Markup dollars
        TimeCardTable.fldTimeCardMarkUpDollars = dblMarkupAmount

        RaiseEvent RefreshAmount()
    End Sub

    ''' <summary>
    ''' Only the hours are cleared, and the refresh recomputes them from the dollars just stored.
    ''' Example: 40 markup dollars at rate 80 gives 0.5 markup hours.
    ''' </summary>
    Private Sub OnMarkupDollarsChanged() Handles Me.MarkupDollarsChanged
        ' Markup dollars input is provided - we need to calculate Markup hours

        ' Clean the existing value:
        TimeCardTable.fldTimeCardMarkUpHrs = 0.0

        RaiseEvent RefreshAmount()
    End Sub

    ''' <summary>
    ''' Central recalculation, reached from both constructors, the BillableTime and BillableRate
    ''' setters and both markup handlers. It writes columns directly rather than through setters, so
    ''' HasChanged stays untouched and no setter raises another event, which would recurse.
    ''' </summary>
    Private Sub OnRefreshAmount() Handles Me.RefreshAmount

        ' Markup is dropped at a zero rate. Dividing by the rate below would give infinity or NaN,
        ' so the amount and both markup columns are zeroed instead.
        If BillableRate = 0.0 Then
            _Amount = 0.0
            TimeCardTable.fldTimeCardMarkUpDollars = 0.0
            TimeCardTable.fldTimeCardMarkUpHrs = 0.0
        Else
            ' Example: billable time 2, rate 50 and markup dollars 25 give an amount of 125. The
            ' markup amount works back to 25, and the markup hours to 25 / 50 = 0.5.
            _Amount = BillableTime * BillableRate + MarkUpDollars
            ' We need to be able to adjust Markup hours based on the changes of the Billable Time and Rate properties:
            Dim dblBillableAmount As Double = BillableTime * BillableRate
            Dim dblMarkupAmount As Double = _Amount - dblBillableAmount
            Dim dblMarkupHours As Double = dblMarkupAmount / BillableRate

            ' Don't want to mark the class dirty when we do this.
            TimeCardTable.fldTimeCardMarkUpHrs = dblMarkupHours
            TimeCardTable.fldTimeCardMarkUpDollars = dblMarkupAmount
        End If
    End Sub

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the first call clears the row reference. Afterwards every field-backed property
        ' would dereference Nothing, so the card must not be used after Dispose.
        If Not Me.disposedValue Then
            Me.TimeCardTable = Nothing
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

End Class
