Imports System.Data.linq.SqlClient
Partial Public Class Invoice
    Implements IDisposable
    ''' <summary>
    ''' Raised only by the LevelOfDetail setter, and only when the new level differs from the stored
    ''' one as that setter compares it. OnLevelOfDetailChanged handles it inside this class to
    ''' rebuild the work-code line-item list for the new level.
    ''' </summary>
    Public Event LevelOfDetailChanged()
    ''' <summary>
    ''' Raised by the InvoiceTypeNew setter before the new type is written into the row. A handler
    ''' that reads InvoiceTypeNew therefore still sees the old type and must use the newType
    ''' argument instead, as OnInvoiceTypeChanged does.
    ''' </summary>
    Public Event InvoiceTypeChanged(ByVal oldType As InvoiceManager.InvoiceType, ByVal newType As InvoiceManager.InvoiceType)
    ''' <summary>
    ''' Raised by the Amount setter when the amount column was empty or held a different value.
    ''' OnWorkCodeFullItemOverrideChanged reaches it indirectly by assigning Amount, and no handler
    ''' for it is attached in this class.
    ''' </summary>
    Public Event InvoiceTotalChanged()
    ''' <summary>
    ''' The LINQ entity row behind almost every property: getters read its nullable columns through
    ''' nz with a per-property fallback, and setters write straight into it. Dispose sets it to
    ''' Nothing, after which any column-backed property throws a NullReferenceException.
    ''' </summary>
    Public Property InvoiceTable As tblInvoice
    ''' <summary>
    ''' The time-card manager that every line-item builder iterates, that AddLineItem feeds and that
    ''' the full-detail save writes markups through. The third constructor and the InvoiceTimeCards
    ''' setter let a caller supply its own manager instead of the one built from Me.
    ''' </summary>
    Private _LineItems As TimeCardManager
    ''' <summary>
    ''' Stays Nothing until GetExpenseItems runs. Among the constructors only the tblInvoice one
    ''' calls it, so on invoices made by the other three ExpenseItems returns Nothing until a caller
    ''' invokes GetExpenseItems.
    ''' </summary>
    Private _ExpenseItems As ExpenseLineItemManager
    ''' <summary>
    ''' The three line-item lists start empty and are only ever replaced whole, by the rebuild
    ''' handlers or the public setters. SaveInvoiceLineItems reads only the one that matches
    ''' LevelOfDetail, so the lists for other levels may hold whatever was last built for them.
    ''' </summary>
    Private _SummaryItems As New List(Of WorkCodeSummaryLineItem)
    Private _PartialItems As New List(Of WorkCodePartialLineItem)
    Private _FullItems As New List(Of WorkCodeFullLineItem)
#Region " Class Interface "
    ''' <summary>
    ''' Builds a blank invoice with no contact, so the employee's company defaults are its only
    ''' source of settings. Those defaults assign LevelOfDetail and InvoiceTypeNew, so the change
    ''' events can fire here and rebuild line items from the manager created on the line before.
    ''' </summary>
    Public Sub New()
        InvoiceTable = New tblInvoice()
        _LineItems = New TimeCardManager(Me)
        GetMyCompanyDefaults()
        ' Passes the interval units from GetLateFeeIntervalUnits to CheckLateFeeInterval; the Date
        ' it returns is not kept anywhere.
        CheckLateFeeInterval(GetLateFeeIntervalUnits())
    End Sub
    ''' <summary>
    ''' ContactID is written into the row before BuildBillingAddress and GetContactDefaults run,
    ''' because the contact lookup reads it back through the ContactID property. An ID that matches
    ''' no contact makes GetContactDefaults fall back to the company defaults.
    ''' </summary>
    Public Sub New(ByVal ContactID As Integer)
        InvoiceTable = New tblInvoice
        Me.ContactID = ContactID
        _LineItems = New TimeCardManager(Me)
        BuildBillingAddress()
        GetContactDefaults()
        CheckLateFeeInterval(GetLateFeeIntervalUnits)
    End Sub
    ''' <summary>
    ''' Same steps as the contact constructor, except that the caller's TimeCardManager is used
    ''' instead of a fresh one. Any line items rebuilt while defaults are applied are therefore
    ''' taken from the caller's cards, and AddLineItem adds to that same manager.
    ''' </summary>
    Public Sub New(ByVal ContactID As Integer, ByVal tcManager As TimeCardManager)
        InvoiceTable = New tblInvoice
        Me.ContactID = ContactID
        _LineItems = tcManager
        BuildBillingAddress()
        GetContactDefaults()
        CheckLateFeeInterval(GetLateFeeIntervalUnits)
    End Sub
    ''' <summary>
    ''' Wraps an existing row and keeps its settings unless InvoiceID is 0, the case of a row that
    ''' has no ID yet. It loads expense items at once and, unlike the other three constructors,
    ''' skips the billing address and late-fee interval steps.
    ''' </summary>
    Public Sub New(ByVal InvTable As tblInvoice)
        InvoiceTable = InvTable
        _LineItems = New TimeCardManager(Me)
        GetExpenseItems()
        ' GetContactDefaults looks up whatever ContactID the supplied row already holds, so a new
        ' row has to carry its contact before it is passed in for the contact's defaults to apply.
        If InvoiceID = 0 Then GetContactDefaults()
    End Sub

    ''' <summary>
    ''' Scopes every SQL statement and LINQ query in this class. The getter passes 0 to nz as the
    ''' fallback, so on a row whose ID column is empty the builders read and write rows keyed to
    ''' invoice 0.
    ''' </summary>
    Public Property InvoiceID() As Integer
        Get
            Return nz(InvoiceTable.fldInvoiceID, 0)
        End Get
        Set(ByVal Value As Integer)
            InvoiceTable.fldInvoiceID = Value
        End Set
    End Property
    ''' <summary>
    ''' Read by CompanyName and GetContactDefaults; the fallback for an empty column is 0.
    ''' </summary>
    Public Property ContactID() As Integer
        Get
            Return nz(InvoiceTable.fldInvoiceContactID, 0)
        End Get
        Set(ByVal Value As Integer)
            InvoiceTable.fldInvoiceContactID = Value
        End Set
    End Property
    Public Property InvoiceNumber() As Integer
        Get
            Return nz(InvoiceTable.fldInvoiceNumber, 0)
        End Get
        Set(ByVal Value As Integer)
            InvoiceTable.fldInvoiceNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' Passed with each description to InsertInvoiceMergeFields by the line-item builders. The
    ''' getter's fallback for an empty column is NullDate.
    ''' </summary>
    Public Property InvoiceDate() As Date
        Get
            Return nz(InvoiceTable.fldInvoiceDate, NullDate)
        End Get
        Set(ByVal Value As Date)
            InvoiceTable.fldInvoiceDate = Value
        End Set
    End Property
    Public Property Reconciled() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceReconciled, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceReconciled = Value
        End Set
    End Property
    ''' <summary>
    ''' Written by OnWorkCodeFullItemOverrideChanged together with Amount, so after a full-detail
    ''' override edit both hold the same total.
    ''' </summary>
    Public Property SummaryAmount() As Double
        Get
            Return nz(InvoiceTable.fldInvoiceSummaryAmount, 0)
        End Get
        Set(ByVal Value As Double)
            InvoiceTable.fldInvoiceSummaryAmount = Value
        End Set
    End Property
    Public Property Amount() As Double
        Get
            Return nz(InvoiceTable.fldInvoiceAmount, 0)
        End Get
        Set(ByVal Value As Double)
            ' The HasValue check makes the first assignment on an empty column always raise
            ' InvoiceTotalChanged; after that only a real change does. From an empty column,
            ' assigning 450, then 450, then 500 raises the event twice.
            If Not InvoiceTable.fldInvoiceAmount.HasValue OrElse InvoiceTable.fldInvoiceAmount <> CDbl(Value) Then
                InvoiceTable.fldInvoiceAmount = Value
                RaiseEvent InvoiceTotalChanged()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backed by fldInvoiceTypeID, a different column from InvoiceTypeNew. No event, rebuild or
    ''' save in this class depends on it, and both default loaders fill the two from separate
    ''' default fields.
    ''' </summary>
    Public Property InvoiceTypeOld() As InvoiceManager.InvoiceType
        Get
            Return nz(InvoiceTable.fldInvoiceTypeID, InvoiceManager.InvoiceType.Summary_Invoice)
        End Get
        Set(ByVal Value As InvoiceManager.InvoiceType)
            InvoiceTable.fldInvoiceTypeID = Value
        End Set
    End Property
    Public Property InvoiceTypeNew() As InvoiceManager.InvoiceType
        Get
            ' InvoiceTypeNew is the type that OnLevelOfDetailChanged, SaveInvoiceLineItems and
            ' BuildInvoiceDescriptions act on; the fallback for an empty column is
            ' Summary_Invoice.
            Return nz(InvoiceTable.fldInvoiceTypeNewID, InvoiceManager.InvoiceType.Summary_Invoice)
        End Get
        Set(ByVal Value As InvoiceManager.InvoiceType)
            ' The comparison uses the same Summary_Invoice fallback as the getter, so on an empty
            ' column assigning Summary_Invoice raises nothing while any other type raises
            ' InvoiceTypeChanged. The column is written in either case.
            If value <> nz(InvoiceTable.fldInvoiceTypeNewID, InvoiceManager.InvoiceType.Summary_Invoice) Then
                ' InvoiceTypeNew read here still returns the stored value because the write comes
                ' after, so the first argument is the old type and the second the new one.
                RaiseEvent InvoiceTypeChanged(InvoiceTypeNew, Value)
            End If
            InvoiceTable.fldInvoiceTypeNewID = Value
        End Set
    End Property
    Public Property PrintInvoiceNumber() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoicePrintInvoiceNumber, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoicePrintInvoiceNumber = Value
        End Set
    End Property
    Public Property IncludeBillingHeading() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceIncludeBillingHeading, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceIncludeBillingHeading = Value
        End Set
    End Property
    Public Property BillingHeading() As String
        Get
            Return nz(InvoiceTable.fldInvoiceBillingHeading, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceBillingHeading = Value
        End Set
    End Property
    Public Property BillingDesc() As String
        Get
            Return nz(InvoiceTable.fldInvoiceBillingDesc, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceBillingDesc = Value
        End Set
    End Property
    Public Property IncludeBillingClosing() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceIncludeBillingClosing, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceIncludeBillingClosing = Value
        End Set
    End Property
    Public Property BillingClosing() As String
        Get
            Return nz(InvoiceTable.fldInvoiceBillingClosing, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceBillingClosing = Value
        End Set
    End Property
    Public Property ToBePrinted() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceToBePrinted, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceToBePrinted = Value
        End Set
    End Property
    Public Property CompanyName() As String
        Get
            Dim ComName As String = ""
            ComName = nz(InvoiceTable.fldInvoiceCompanyName, "")
            ' When the stored name is empty and a contact is set, the name comes from
            ' GetCompanyName(ContactID). The looked-up name is returned but never written into the
            ' row, so each such read repeats the lookup; with ContactID 0 the result is "".
            If ComName = "" And ContactID <> 0 Then
                ComName = GetCompanyName(ContactID)
            End If
            Return ComName
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceCompanyName = Value
        End Set
    End Property
    Public Property CompanyAddressLine1() As String
        Get
            Return nz(InvoiceTable.fldInvoiceCompanyAddressLine1, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceCompanyAddressLine1 = Value
        End Set
    End Property
    Public Property CompanyAddressLine2() As String
        Get
            Return nz(InvoiceTable.fldInvoiceCompanyAddressLine2, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceCompanyAddressLine2 = Value
        End Set
    End Property
    Public Property CompanyCity() As String
        Get
            Return nz(InvoiceTable.fldInvoiceCompanyCity, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceCompanyCity = Value
        End Set
    End Property
    Public Property CompanyState() As String
        Get
            Return nz(InvoiceTable.fldInvoiceCompanyState, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceCompanyState = Value
        End Set
    End Property
    Public Property CompanyZip() As String
        Get
            Return nz(InvoiceTable.fldInvoicecompanyZip, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoicecompanyZip = Value
        End Set
    End Property
    Public Property BillingAddress() As String
        Get
            Return nz(InvoiceTable.fldInvoiceBillingAddress, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceBillingAddress = Value
        End Set
    End Property
    Public Property InvoiceStatus() As InvoiceManager.InvoiceStatus
        Get
            ' The fallback for an empty status column is In_Process.
            Return nz(InvoiceTable.fldInvoiceStatusID, InvoiceManager.InvoiceStatus.In_Process)
        End Get
        Set(ByVal Value As InvoiceManager.InvoiceStatus)
            InvoiceTable.fldInvoiceStatusID = Value
        End Set
    End Property
    Public Property PrintOnLetterhead() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoicePrintOnLetterhead, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoicePrintOnLetterhead = Value
        End Set
    End Property
    Public Property TotalLineDescription() As String
        Get
            Return nz(InvoiceTable.fldInvoiceTotalLineDescription, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceTotalLineDescription = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain column value; BalanceString formats it but nothing in this class computes it.
    ''' </summary>
    Public Property Balance() As Double
        Get
            Return nz(InvoiceTable.fldinvoiceBalance, 0)
        End Get
        Set(ByVal Value As Double)
            InvoiceTable.fldinvoiceBalance = Value
        End Set
    End Property
    Public Property SelectForPayment() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceSelectForPayment, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceSelectForPayment = Value
        End Set
    End Property
    Public Property DiscountDescription() As String
        Get
            Return nz(InvoiceTable.fldInvoiceDiscountDesc, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceDiscountDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' Read by Invoice_Total and DiscountString; DiscountString's setter writes it through this
    ''' property.
    ''' </summary>
    Public Property Discount() As Double
        Get
            Return nz(InvoiceTable.fldInvoiceDiscount, 0)
        End Get
        Set(ByVal Value As Double)
            InvoiceTable.fldInvoiceDiscount = Value
        End Set
    End Property
    Public Property IncludeExpense() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceIncludeExpense, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceIncludeExpense = Value
        End Set
    End Property
    Public Property ShowSubtotal() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceShowSubtotal, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceShowSubtotal = Value
        End Set
    End Property
    Public Property PrintAging() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoicePrintAging, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoicePrintAging = Value
        End Set
    End Property
    Public Property PrintPreviousBalancePayment() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoicePrintPrevBalancePayment, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoicePrintPrevBalancePayment = Value
        End Set
    End Property
    Public Property lblPreviousBalanceDesc() As String
        Get
            Return nz(InvoiceTable.fldInvoiceLblPreviousBalanceDesc, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceLblPreviousBalanceDesc = Value
        End Set
    End Property
    Public Property lblPaymentDesc() As String
        Get
            Return nz(InvoiceTable.fldInvoiceLblPaymentDesc, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceLblPaymentDesc = Value
        End Set
    End Property
    Public Property lblTotalBalanceDueDesc() As String
        Get
            Return nz(InvoiceTable.fldInvoiceLblTotalBalanceDueDesc, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceLblTotalBalanceDueDesc = Value
        End Set
    End Property
    Public Property IncludeLine() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceIncludeLine, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceIncludeLine = Value
        End Set
    End Property
    Public Property DblUnderline() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceDblUnderline, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceDblUnderline = Value
        End Set
    End Property
    Public Property FontType() As String
        Get
            Return nz(InvoiceTable.fldInvoiceFontType, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceFontType = Value
        End Set
    End Property
    Public Property FontSize() As Integer
        Get
            Return nz(InvoiceTable.fldInvoiceFontSize, 0)
        End Get
        Set(ByVal Value As Integer)
            InvoiceTable.fldInvoiceFontSize = Value
        End Set
    End Property
    Public Property SuppressPennies() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceSupressPennies, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceSupressPennies = Value
        End Set
    End Property
    Public Property ExpenseOverrideAmount() As Double
        Get
            Return nz(InvoiceTable.fldInvoiceExpenseOverrideAmount, 0)
        End Get
        Set(ByVal Value As Double)
            InvoiceTable.fldInvoiceExpenseOverrideAmount = Value
        End Set
    End Property
    Public Property ExpenseOverrideDesc() As String
        Get
            Return nz(InvoiceTable.fldInvoiceExpenseOverrideDesc, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceExpenseOverrideDesc = Value
        End Set
    End Property
    Public Property DateSortedHideHours() As Boolean
        Get
            Return nz(InvoiceTable.fldDateSortedHideHours, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldDateSortedHideHours = Value
        End Set
    End Property
    Public Property DateSortedHideStaff() As Boolean
        Get
            Return nz(InvoiceTable.fldDateSortedHideStaff, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldDateSortedHideStaff = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike ExpenseOverrideAmount, which is a Double, this column is handled as an Integer with 0
    ''' as its fallback.
    ''' </summary>
    Public Property ExpenseOverride() As Integer
        Get
            Return nz(InvoiceTable.fldExpenseOverride, 0)
        End Get
        Set(ByVal Value As Integer)
            InvoiceTable.fldExpenseOverride = Value
        End Set
    End Property
    Public Property InvoiceGLID() As Integer
        Get
            Return nz(InvoiceTable.fldInvoiceGLID, 0)
        End Get
        Set(ByVal Value As Integer)
            InvoiceTable.fldInvoiceGLID = Value
        End Set
    End Property
    Public Property UseLetterheadGraphic() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceUseLetterheadGraphic, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceUseLetterheadGraphic = Value
        End Set
    End Property
    Public Property ZeroAmountDesc() As String
        Get
            Return nz(InvoiceTable.fldinvoiceZeroAmountDesc, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldinvoiceZeroAmountDesc = Value
        End Set
    End Property
    Public Property BalanceTotal() As Double
        Get
            Return nz(InvoiceTable.fldInvoiceBalanceTotal, 0)
        End Get
        Set(ByVal Value As Double)
            InvoiceTable.fldInvoiceBalanceTotal = Value
        End Set
    End Property
    Public Property DefaultPrintHours() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceDefaultPrintHours, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceDefaultPrintHours = Value
        End Set
    End Property
    Public Property DefaultPrintRates() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceDefaultPrintRates, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceDefaultPrintRates = Value
        End Set
    End Property
    Public Property DefaultPrintColumns() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceDefaultPrintColumns, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceDefaultPrintColumns = Value
        End Set
    End Property
    Public Property DateSortedHideRate() As Boolean
        Get
            Return nz(InvoiceTable.fldDateSortedHideRate, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldDateSortedHideRate = Value
        End Set
    End Property
    Public Property LetterShowRates() As Boolean
        Get
            Return nz(InvoiceTable.fldLetterShowRates, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldLetterShowRates = Value
        End Set
    End Property
    Public Property UnderlineTotal() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceUnderlineTotal, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceUnderlineTotal = Value
        End Set
    End Property
    Public Property TotalLineDescriptionExp() As String
        Get
            Return nz(InvoiceTable.fldInvoiceTotalLineDescriptionExp, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldInvoiceTotalLineDescriptionExp = Value
        End Set
    End Property
    Public Property DefaultLongWorkCodes() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceDefaultLongWorkCodes, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceDefaultLongWorkCodes = Value
        End Set
    End Property
    Public Property LevelOfDetail() As InvoiceManager.InvoiceDetailLevel
        Get
            ' The fallback for an empty column is No_Detail.
            Return nz(InvoiceTable.fldInvoiceLevelofDetail, InvoiceManager.InvoiceDetailLevel.No_Detail)
        End Get
        Set(ByVal Value As InvoiceManager.InvoiceDetailLevel)
            ' The comparison falls back to Summary_Detail, not the getter's No_Detail. On an empty
            ' column, assigning Summary_Detail therefore stores it without an event, while
            ' assigning No_Detail raises LevelOfDetailChanged even though the getter already
            ' returned No_Detail.
            If Value <> nz(InvoiceTable.fldInvoiceLevelofDetail, InvoiceManager.InvoiceDetailLevel.Summary_Detail) Then
                ' The column is written before the event is raised because OnLevelOfDetailChanged
                ' reads LevelOfDetail to choose which list to rebuild; raising first would rebuild
                ' for the old level.
                InvoiceTable.fldInvoiceLevelofDetail = Value
                RaiseEvent LevelOfDetailChanged()
            Else
                InvoiceTable.fldInvoiceLevelofDetail = Value
            End If
        End Set
    End Property
    Public Property HasLateCharge() As Boolean
        Get
            Return nz(InvoiceTable.fldHasLateCharge, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldHasLateCharge = Value
        End Set
    End Property
    Public Property LateChargeType() As Integer
        Get
            Return nz(InvoiceTable.fldLateChargeType, 0)
        End Get
        Set(ByVal Value As Integer)
            InvoiceTable.fldLateChargeType = Value
        End Set
    End Property
    Public Property LateChargeInterestRate() As Double
        Get
            Return nz(InvoiceTable.fldLateChargeInterestRate, 0)
        End Get
        Set(ByVal Value As Double)
            InvoiceTable.fldLateChargeInterestRate = Value
        End Set
    End Property
    Public Property LateChargeFlatFee() As Double
        Get
            Return nz(InvoiceTable.fldLateChargeFlatFee, 0)
        End Get
        Set(ByVal Value As Double)
            InvoiceTable.fldLateChargeFlatFee = Value
        End Set
    End Property
    Public Property LateChargeEnable() As Boolean
        Get
            Return nz(InvoiceTable.fldLateChargeEnable, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldLateChargeEnable = Value
        End Set
    End Property
    Public Property LateChargeDescription() As String
        Get
            Return nz(InvoiceTable.fldLateChargeDescription, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldLateChargeDescription = Value
        End Set
    End Property
    Public Property DefaultToBeEmailed() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceDefaultToBeEmailed, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceDefaultToBeEmailed = Value
        End Set
    End Property
    Public Property DefaultEmailFormat() As Integer
        Get
            Return nz(InvoiceTable.fldInvoiceDefaultEmailFormat, 0)
        End Get
        Set(ByVal Value As Integer)
            InvoiceTable.fldInvoiceDefaultEmailFormat = Value
        End Set
    End Property
    Public Property PrintTimeCardNotes() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoicePrintTimeCardNotes, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoicePrintTimeCardNotes = Value
        End Set
    End Property
    Public Property InlineExpenses() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceInlineExpenses, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceInlineExpenses = Value
        End Set
    End Property
    Public Property PrintWorkCodes() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoicePrintWorkCodes, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoicePrintWorkCodes = Value
        End Set
    End Property
    Public Property NetDays() As Integer
        Get
            Return nz(InvoiceTable.fldInvoiceNetDays, 0)
        End Get
        Set(ByVal Value As Integer)
            InvoiceTable.fldInvoiceNetDays = Value
        End Set
    End Property
    Public Property AddedToQB() As Boolean
        Get
            Return nz(InvoiceTable.fldAddedToQB, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldAddedToQB = Value
        End Set
    End Property
    Public Property QBID() As String
        Get
            Return nz(InvoiceTable.fldQBID, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldQBID = Value
        End Set
    End Property
    Public Property QBHide() As Boolean
        Get
            Return nz(InvoiceTable.fldQBHide, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldQBHide = Value
        End Set
    End Property
    Public Property PrintAmounts() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoicePrintAmounts, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoicePrintAmounts = Value
        End Set
    End Property
    Public Property ProjectID() As Integer
        Get
            Return nz(InvoiceTable.fldInvoiceProjectID, 0)
        End Get
        Set(ByVal Value As Integer)
            InvoiceTable.fldInvoiceProjectID = Value
        End Set
    End Property
    Public Property QBErrorDescription() As String
        Get
            Return nz(InvoiceTable.fldQBErrorDescription, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldQBErrorDescription = Value
        End Set
    End Property
    Public Property InvoiceNowDate() As Date
        Get
            Return nz(InvoiceTable.fldInvoiceNowDate, NullDate)
        End Get
        Set(ByVal Value As Date)
            InvoiceTable.fldInvoiceNowDate = Value
        End Set
    End Property
    Public Property HideZeroTimeCards() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceHideZeroTimeCards, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceHideZeroTimeCards = Value
        End Set
    End Property
    Public Property Audit() As String
        Get
            Return nz(InvoiceTable.fldAudit, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldAudit = Value
        End Set
    End Property
    Public Property ApplyAmount() As Double
        Get
            Return nz(InvoiceTable.fldApplyAmount, 0)
        End Get
        Set(ByVal Value As Double)
            InvoiceTable.fldApplyAmount = Value
        End Set
    End Property
    Public Property IncludeExpenseNotes() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoiceIncludeExpenseNotes, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoiceIncludeExpenseNotes = Value
        End Set
    End Property
    Public Property PrintExpense() As Boolean
        Get
            Return nz(InvoiceTable.fldInvoicePrintExpense, False)
        End Get
        Set(ByVal Value As Boolean)
            InvoiceTable.fldInvoicePrintExpense = Value
        End Set
    End Property
    Public Property QBInvoiceClassListID() As String
        Get
            Return nz(InvoiceTable.fldQBInvoiceClassListID, "")
        End Get
        Set(ByVal Value As String)
            InvoiceTable.fldQBInvoiceClassListID = Value
        End Set
    End Property
    Public Property InvoiceTimeCards() As TimeCardManager
        Get
            ' Returns the manager that AddLineItem, the builders and the full-detail save all
            ' share.
            Return _LineItems
        End Get
        Set(ByVal Value As TimeCardManager)
            ' Replacing the manager rebuilds no line-item list; the lists stay as built from the
            ' previous manager until the type or detail level changes again.
            _LineItems = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the expense manager through a List(Of ExpenseLineItem) return type. It returns
    ''' Nothing until GetExpenseItems has run.
    ''' </summary>
    Public ReadOnly Property ExpenseItems() As List(Of ExpenseLineItem)
        Get
            Return _ExpenseItems
        End Get
    End Property


    ''' <summary>
    ''' Adds the discount back onto the stored amount: Amount 900 and Discount 100 give 1000.
    ''' </summary>
    Public ReadOnly Property Invoice_Total() As Double
        Get
            Return Amount + Discount
        End Get
    End Property

    ''' <summary>
    ''' Reads the description through the related status row and returns "" when that row is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property Invoice_StatusDesc() As String
        Get
            Dim strStat As String = ""
            If Not InvoiceTable.valTblInvoiceStatus Is Nothing Then
                strStat = nz(InvoiceTable.valTblInvoiceStatus.fldInvoiceStatusDesc, "")
            End If
            Return strStat
        End Get
    End Property
    ''' <summary>
    ''' Currency text with a literal dollar sign, digit grouping and two decimals, so 1234.5 becomes
    ''' "$1,234.50"; the group and decimal separators come from the current culture.
    ''' </summary>
    Public ReadOnly Property AmountString() As String
        Get
            Return Amount.ToString("$#,##0.00")
        End Get
    End Property
    Public Property DiscountString() As String
        Get
            Return Discount.ToString("$#,##0.00")
        End Get
        Set(ByVal value As String)
            ' Keeps only digits and dots before converting, so "$1,250.75" becomes "1250.75" and
            ' sets Discount to 1250.75. A minus sign is dropped as well, so "-5" stores 5.
            Dim NewDiscount As String = ""
            Dim AllowedChars As String = "0123456789."
            For Each c As Char In value
                If AllowedChars.Contains(c) Then NewDiscount &= c
            Next
            ' When the filtered text cannot be converted, as with "" or "1.2.3", CDbl throws and
            ' the exception is swallowed, leaving Discount unchanged.
            Try
                Discount = CDbl(NewDiscount)
            Catch ex As Exception
            End Try
        End Set
    End Property
    Public ReadOnly Property TotalString() As String
        Get
            ' Formats Invoice_Total, so the text includes the discount added back onto Amount.
            Return Invoice_Total.ToString("$#,##0.00")
        End Get
    End Property
    Public ReadOnly Property BalanceString() As String
        Get
            Return Balance.ToString("$#,##0.00")
        End Get
    End Property
    Public ReadOnly Property BalanceTotalString() As String
        Get
            Return BalanceTotal.ToString("$#,##0.00")
        End Get
    End Property
    Public ReadOnly Property PaymentsString() As String
        Get
        End Get
    End Property
    ''' <summary>
    ''' Rebuilt whole by the change handlers and read by SaveInvoiceLineItems whenever LevelOfDetail
    ''' is neither Partial_Detail nor Full_Detail.
    ''' </summary>
    Public Property SummaryLineItems() As List(Of WorkCodeSummaryLineItem)
        Get
            Return _SummaryItems
        End Get
        Set(ByVal value As List(Of WorkCodeSummaryLineItem))
            _SummaryItems = value
        End Set
    End Property
    ''' <summary>
    ''' Rebuilt by the change handlers and saved by SaveInvoiceLineItems at Partial_Detail.
    ''' </summary>
    Public Property PartialLineItems() As List(Of WorkCodePartialLineItem)
        Get
            Return _PartialItems
        End Get
        Set(ByVal value As List(Of WorkCodePartialLineItem))
            _PartialItems = value
        End Set
    End Property
    ''' <summary>
    ''' Rebuilt at Full_Detail. Items built by GetWorkCodeFullLineItems report override edits back
    ''' to this invoice, and SaveInvoiceLineItems turns their overrides into time-card markups.
    ''' </summary>
    Public Property FullLineItems() As List(Of WorkCodeFullLineItem)
        Get
            Return _FullItems
        End Get
        Set(ByVal value As List(Of WorkCodeFullLineItem))
            _FullItems = value
        End Set
    End Property
    Private Class InvoiceLineItem
        Public Property Description() As String
            Get
                Return nz(_Desc, "")
            End Get
            Set(ByVal value As String)
                _Desc = value
            End Set
        End Property
        Public Property ItemDate() As Date
            Get
                Return nz(_Date, New Date(1970, 1, 1))
            End Get
            Set(ByVal value As Date)
                _Date = value
            End Set
        End Property
        Public Property InvoiceID() As Integer
            Get
                Return nz(_InvoiceID, 0)
            End Get
            Set(ByVal value As Integer)
                _InvoiceID = value
            End Set
        End Property
        Public Property [Override]() As Double
            Get
                Return nz(_Override, 0)
            End Get
            Set(ByVal value As Double)
                _Override = value
            End Set
        End Property
        Public Property ItemID() As Integer
            Get
                Return nz(_ItemID, 0)
            End Get
            Set(ByVal value As Integer)
                _ItemID = value
            End Set
        End Property
        Public Property SubItemID() As Integer
            Get
                Return nz(_SubItemID, 0)
            End Get
            Set(ByVal value As Integer)
                _SubItemID = value
            End Set
        End Property
        Public Property SortOrder() As Double
            Get
                Return nz(_SortOrder, 0)
            End Get
            Set(ByVal value As Double)
                _SortOrder = value
            End Set
        End Property
        Private _Desc As String
        Private _Date As Date
        Private _InvoiceID As Integer
        Private _Override As Double
        Private _ItemID As Integer
        Private _SubItemID As Integer
        Private _SortOrder As Double
    End Class
    ''' <summary>
    ''' Summary line for a work-code invoice, holding an original amount and an override.
    ''' GetWorkCodeSummaryLineItems merges items that share an ItemID into one through Combine.
    ''' </summary>
    Class WorkCodeSummaryLineItem
        Implements ISummaryLineItem
        Public Event OverrideChanged(ByVal item As ISummaryLineItem) Implements ISummaryLineItem.OverrideChanged
        Public Property Description() As String Implements ISummaryLineItem.Description
            Get
                Return nz(_Desc, "")
            End Get
            Set(ByVal value As String)
                _Desc = value
            End Set
        End Property
        Public Property InvoiceID() As Integer Implements ISummaryLineItem.InvoiceID
            Get
                Return nz(_InvoiceID, 0)
            End Get
            Set(ByVal value As Integer)
                _InvoiceID = value
            End Set
        End Property
        Public Property ItemID() As Integer Implements ISummaryLineItem.ItemID
            Get
                ' ItemID is kept in _WorkCodeID. GetWorkCodeSummaryLineItems never assigns it, so
                ' the summary items it builds keep the field's default of 0.
                Return nz(_WorkCodeID, 0)
            End Get
            Set(ByVal value As Integer)
                _WorkCodeID = value
            End Set
        End Property
        Public Property [Override]() As Double Implements ISummaryLineItem.Override
            Get
                ' The fallback for the override is OriginalAmount, so an item without its own
                ' override bills its original amount.
                Return nz(_Override, OriginalAmount)
            End Get
            Set(ByVal value As Double)
                ' Every assignment raises OverrideChanged, even when the value is unchanged; this
                ' class attaches no handler to summary items.
                _Override = value
                RaiseEvent OverrideChanged(Me)
            End Set
        End Property
        Public Property SortOrder() As Double Implements ISummaryLineItem.SortOrder
            Get
                Return nz(_SortOrder, 0)
            End Get
            Set(ByVal value As Double)
                _SortOrder = value
            End Set
        End Property
        Public Property OriginalAmount() As Double Implements ISummaryLineItem.OriginalAmount
            Get
                Return nz(_Orig, 0)
            End Get
            Set(ByVal value As Double)
                _Orig = value
            End Set
        End Property
        Public Function Combine(ByVal Item As ISummaryLineItem) As ISummaryLineItem Implements ISummaryLineItem.Combine
            ' Returns a new item whose original and override are the sums of both items, keeping
            ' this item's description, ID, sort order and invoice: 100/120 combined with 50/55
            ' gives 150/175. Neither input is altered, and the new item has no handlers attached.
            Dim SummaryItems As New WorkCodeSummaryLineItem(OriginalAmount + Item.OriginalAmount, [Override] + Item.Override)
            SummaryItems.Description = Description
            SummaryItems.ItemID = ItemID
            SummaryItems.SortOrder = SortOrder
            SummaryItems.InvoiceID = InvoiceID
            Return SummaryItems
        End Function

        Private _Desc As String
        Private _InvoiceID As Integer
        Private _WorkCodeID As Integer
        Private _Override As Double
        Private _SortOrder As Double
        Private _Orig As Double
        ''' <summary>
        ''' Sets both backing fields directly, so constructing an item raises no OverrideChanged.
        ''' </summary>
        Public Sub New(ByVal Amount As Double, ByVal [Override] As Double)
            _Orig = Amount
            _Override = [Override]
        End Sub
    End Class
    Partial Class WorkCodePartialLineItem
        Implements IPartialLineItem
        ''' <summary>
        ''' Partial-detail line for one work code; GetWorkCodePartialLineItems builds one per card
        ''' and combines those for the same work code.
        ''' </summary>
        Public Event OverrideChanged(ByVal item As IPartialLineItem) Implements IPartialLineItem.OverrideChanged
        Public Property ItemID() As Integer Implements IPartialLineItem.ItemID
            Get
                Return nz(_WorkCodeID, 0)
            End Get
            Set(ByVal value As Integer)
                _WorkCodeID = value
            End Set
        End Property
        Public Property InvoiceID() As Integer Implements IPartialLineItem.InvoiceID
            Get
                Return nz(_InvoiceID, 0)
            End Get
            Set(ByVal value As Integer)
                _InvoiceID = value
            End Set
        End Property
        Public Property OriginalAmount() As Double Implements IPartialLineItem.OriginalAmount
            Get
                Return nz(_OriginalAmount, 0)
            End Get
            Set(ByVal value As Double)
                _OriginalAmount = value
            End Set
        End Property
        Public Property [Override]() As Double Implements IPartialLineItem.Override
            Get
                ' Unlike the summary and full items, the override's fallback here is 0 rather than
                ' OriginalAmount.
                Return nz(_Override, 0)
            End Get
            Set(ByVal value As Double)
                ' Every assignment raises OverrideChanged; this class attaches no handler to
                ' partial items.
                _Override = value
                RaiseEvent OverrideChanged(Me)
            End Set
        End Property
        Public Property SortOrder() As Double Implements IPartialLineItem.SortOrder
            Get
                Return nz(_SortOrder, 0)
            End Get
            Set(ByVal value As Double)
                _SortOrder = value
            End Set
        End Property
        Public Property Description() As String Implements IPartialLineItem.Description
            Get
                Return nz(_Desc, "")
            End Get
            Set(ByVal value As String)
                _Desc = value
            End Set
        End Property
        Public Function Combine(ByVal Item As IPartialLineItem) As IPartialLineItem Implements IPartialLineItem.Combine
            ' Sums original and override with the other item and keeps this item's sort order,
            ' description, invoice and work code: 200/220 with 100/100 gives 300/320.
            Dim PartialLineItem As New WorkCodePartialLineItem(OriginalAmount + Item.OriginalAmount, [Override] + Item.Override)
            PartialLineItem.SortOrder = SortOrder
            PartialLineItem.Description = Description
            PartialLineItem.InvoiceID = InvoiceID
            PartialLineItem.ItemID = ItemID
            Return PartialLineItem
        End Function

        Private _WorkCodeID As Integer
        Private _InvoiceID As Integer
        Private _OriginalAmount As Double
        Private _Override As Double
        Private _SortOrder As Double
        Private _Desc As String
        Private _SubItems As List(Of PartialStaffDetail)
        Public ReadOnly Property SubItems() As Object Implements IPartialLineItem.SubItems
            Get
                Return _SubItems
            End Get
        End Property
        ''' <summary>
        ''' Direct field writes, so no event fires on construction.
        ''' </summary>
        Public Sub New(ByVal Amount As Double, ByVal [Override] As Double)
            _OriginalAmount = Amount
            _Override = [Override]
        End Sub
        Private Class PartialStaffDetail
            Public Property StaffName() As String
                Get
                    Return nz(_StaffName, "")
                End Get
                Set(ByVal value As String)
                    _StaffName = value
                End Set
            End Property
            Public Property Hours() As Double
                Get
                    Return nz(_Hours, 0)
                End Get
                Set(ByVal value As Double)
                    _Hours = value
                End Set
            End Property
            Public Property Rate() As Double
                Get
                    Return nz(_Rate, 0)
                End Get
                Set(ByVal value As Double)
                    _Rate = value
                End Set
            End Property
            Public ReadOnly Property Total() As Double
                Get
                    ' Multiplies rate by hours: 2.5 hours at 80 gives 200.
                    Return Rate * Hours
                End Get
            End Property
            Private _StaffName As String, _Hours As Double, _Rate As Double
        End Class
    End Class
    Class WorkCodeFullLineItem
        Implements IFullLineItem
        ''' <summary>
        ''' Full-detail line for one time card, carrying staff, date, hours and rate besides the
        ''' amounts; an override edit recomputes hours and is reported to the invoice through this
        ''' event.
        ''' </summary>
        Public Event OverrideChanged(ByVal item As IFullLineItem) Implements IFullLineItem.OverrideChanged
        Public Property TimeCardID() As Integer Implements IFullLineItem.TimeCardID
            Get
                Return nz(_TimeCardID, 0)
            End Get
            Set(ByVal Value As Integer)
                _TimeCardID = value
            End Set
        End Property
        Public Property Staff() As String Implements IFullLineItem.Staff
            Get
                Return nz(_Staff, "")
            End Get
            Set(ByVal Value As String)
                _Staff = Value
            End Set
        End Property
        Public Property Description() As String Implements IFullLineItem.Description
            Get
                Return nz(_Desc, "")
            End Get
            Set(ByVal Value As String)
                _Desc = Value
            End Set
        End Property
        Public Property OriginalAmount() As Double Implements IFullLineItem.OriginalAmount
            Get
                Return nz(_OrigAmount, 0)
            End Get
            Set(ByVal Value As Double)
                _OrigAmount = Value
            End Set
        End Property
        Public Property [Override]() As Double Implements IFullLineItem.Override
            Get
                ' The fallback for the override is OriginalAmount.
                Return nz(_Override, OriginalAmount)
            End Get
            Set(ByVal Value As Double)
                _Override = Value
                ' Keeps the hours in step with the new amount at the card's rate: an override of
                ' 300 at rate 120 sets Hours to 2.5. With Rate 0 the division would give Infinity
                ' or NaN, so Hours keeps its value.
                If Rate <> 0 Then Hours = Me.Override / Rate
                ' Raised after Hours is updated, so a handler sees a consistent item.
                ' GetWorkCodeFullLineItems wires it to OnWorkCodeFullItemOverrideChanged.
                RaiseEvent OverrideChanged(Me)
            End Set
        End Property
        Public Property TimeCardDate() As Date Implements IFullLineItem.TimeCardDate
            Get
                Return nz(_Date, Now)
            End Get
            Set(ByVal Value As Date)
                _Date = Value
            End Set
        End Property
        Public Property Hours() As Double Implements IFullLineItem.Hours
            Get
                Return nz(_Hours, 0)
            End Get
            Set(ByVal Value As Double)
                _Hours = Value
            End Set
        End Property
        Public Property Rate() As Double Implements IFullLineItem.Rate
            Get
                Return nz(_Rate, 0)
            End Get
            Set(ByVal Value As Double)
                _Rate = Value
            End Set
        End Property
        Private _TimeCardID As Integer
        Private _Desc As String
        Private _OrigAmount As Double
        Private _Override As Double
        Private _Staff As String
        Private _Date As Date
        Private _Hours As Double
        Private _Rate As Double
        ''' <summary>
        ''' Writes the fields directly, so construction neither recomputes Hours nor raises
        ''' OverrideChanged; the builder sets Hours and Rate separately afterwards.
        ''' </summary>
        Public Sub New(ByVal Amount As Double, ByVal [Override] As Double)
            _OrigAmount = Amount
            _Override = [Override]
        End Sub
    End Class
#End Region
#Region " Class Implementation "
    ''' <summary>
    ''' Only forwards the card to the manager. No line-item list is rebuilt, so lists already built
    ''' leave the card out until the type or detail level changes.
    ''' </summary>
    Public Sub AddLineItem(ByVal TimeCardID As Integer)
        'add timecards to the invoice
        _LineItems.AddTimeCard(TimeCardID)
    End Sub
    ''' <summary>
    ''' Loads the expense items saved against this invoice; when there are none, it gathers them
    ''' from each of the invoice's time cards instead.
    ''' </summary>
    Public Sub GetExpenseItems()
        ' Built from InvoiceID, so an invoice with no ID yet looks up items for invoice 0.
        _ExpenseItems = New ExpenseLineItemManager(InvoiceID, ExpenseLineItemManager.ItemIDType.Invoice)
        If _ExpenseItems.Count = 0 Then
            ' Iterates InvoiceTimeCards, which is why every constructor sets _LineItems before
            ' this can run.
            For Each tc As TimeCard In InvoiceTimeCards
                ' A card that throws shows its message in a message box and the loop moves on, so
                ' one failing card does not stop the others from being read.
                Try
                    _ExpenseItems.GetItemsFromTimeCard(tc.TimeCardID)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Copies the invoice defaults of the current employee's company into this invoice's columns
    ''' through the public setters, so the type and detail setters raise their events as usual.
    ''' </summary>
    Private Sub GetMyCompanyDefaults()
        Dim myco As New MyCompany(GetEmployeeCompanyID(GetEmployeeID()))
        With myco.MyCompany1
            'set my default invoice properties here
            lblTotalBalanceDueDesc = .invoiceDefaultBalanceDueDesc
            BillingClosing = .InvoiceDefaultClosingParagraph
            DiscountDescription = .InvoiceDefaultDiscountDesc
            DefaultEmailFormat = .InvoiceDefaultEmailFormat
            BillingHeading = .InvoiceDefaultHeaderParagraph
            IncludeExpense = .InvoiceDefaultIncludeExpense
            ' LevelOfDetail is assigned before InvoiceTypeNew. Its change handler therefore
            ' rebuilds against the type stored before this call, while the InvoiceTypeChanged
            ' raised by the later assignment sees the new level already in place.
            LevelOfDetail = .InvoiceDefaultLevelofDetail
            DefaultLongWorkCodes = .InvoiceDefaultLongWorkCodes
            lblPaymentDesc = .InvoiceDefaultPaymentDesc
            lblPreviousBalanceDesc = .InvoiceDefaultPrevBalanceDesc
            PrintAging = .InvoiceDefaultPrintAging
            DefaultPrintColumns = .InvoiceDefaultPrintColumns
            DefaultPrintHours = .InvoiceDefaultPrintHours
            PrintPreviousBalancePayment = .InvoiceDefaultPrintPrevBalancePayment
            DefaultPrintRates = .InvoiceDefaultPrintRates
            ShowSubtotal = .InvoiceDefaultShowSubtotal
            DefaultToBeEmailed = .InvoiceDefaultToBeEmailed
            ToBePrinted = .InvoiceDefaultToBePrinted
            TotalLineDescription = .InvoiceDefaultTotalLineDesc
            TotalLineDescriptionExp = .InvoiceDefaultTotalLineDescExp
            ' InvoiceTypeOld is set from its own default field and raises nothing.
            InvoiceTypeOld = .InvoiceDefaultType
            InvoiceTypeNew = .InvoiceDefaultTypeNew
            IncludeBillingClosing = .InvoiceDefaultUseClosing
            IncludeBillingHeading = .InvoiceDefaultUseHeader
            PrintOnLetterhead = .InvoiceDefaultUseLetterHead
            UseLetterheadGraphic = .InvoiceDefaultUseLetterheadGraphic
            ZeroAmountDesc = .invoiceDefaultZeroAmountDesc
        End With
    End Sub
    ''' <summary>
    ''' Copies the contact's invoice defaults into this invoice, or the company defaults when
    ''' ContactManager finds no contact for ContactID.
    ''' </summary>
    Private Sub GetContactDefaults()
        ' The ID, the ContactID type and -1 are passed to ContactManager as they stand; only the
        ' count and first item are used below.
        Dim Cmngr As New ContactManager(ContactID, ContactManager.ID_Type.ContactID, -1)
        Dim c As Contact
        If Cmngr.Count = 0 Then 'can't find contact, use company defaults
            GetMyCompanyDefaults()
        Else
            ' Only the first matching contact is used.
            c = Cmngr.Item(0)
            'so let's set the defaults for the invoice
            lblTotalBalanceDueDesc = c.InvoiceDefaultBalanceDueDesc
            BillingClosing = c.InvoiceDefaultClosingParagraph
            DiscountDescription = c.InvoiceDefaultDiscountDesc
            DefaultEmailFormat = c.InvoiceDefaultEmailFormat
            BillingHeading = c.InvoiceDefaultHeaderParagraph
            IncludeExpense = c.InvoiceDefaultIncludeExpense
            ' Same order as in GetMyCompanyDefaults: the detail level, and any rebuild it
            ' triggers, comes before the new invoice type.
            LevelOfDetail = c.InvoiceDefaultLevelOfDetail
            DefaultLongWorkCodes = c.InvoiceDefaultLongWorkCodes
            lblPaymentDesc = c.InvoiceDefaultPaymentDesc
            lblPreviousBalanceDesc = c.InvoiceDefaultPrevBalanceDesc
            PrintAging = c.InvoiceDefaultPrintAging
            DefaultPrintColumns = c.InvoiceDefaultPrintColumns
            DefaultPrintHours = c.InvoiceDefaultPrintHours
            PrintPreviousBalancePayment = c.InvoiceDefaultPrintPrevBalancePayment
            DefaultPrintRates = c.InvoiceDefaultPrintRates
            ShowSubtotal = c.InvoiceDefaultShowSubtotal
            DefaultToBeEmailed = c.InvoiceDefaultToBeEmailed
            ToBePrinted = c.InvoiceDefaultToBePrinted
            TotalLineDescription = c.InvoiceDefaultTotalLineDesc
            TotalLineDescriptionExp = c.InvoiceDefaultTotalLineDescExp
            InvoiceTypeOld = c.InvoiceDefaultType
            InvoiceTypeNew = c.InvoiceDefaultTypeNew
            IncludeBillingClosing = c.InvoiceDefaultUseClosing
            IncludeBillingHeading = c.InvoiceDefaultUseHeader
            PrintOnLetterhead = c.InvoiceDefaultUseLetterhead
            UseLetterheadGraphic = c.InvoiceDefaultUseLetterheadGraphic
            ZeroAmountDesc = c.InvoiceDefaultZeroAmountDesc
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the work-code line items when the new type is WorkCode_Invoice; the other type
    ''' cases leave every list untouched.
    ''' </summary>
    Private Sub OnInvoiceTypeChanged(ByVal oldType As InvoiceManager.InvoiceType, ByVal newType As InvoiceManager.InvoiceType) Handles Me.InvoiceTypeChanged
        Using DB As New OfficeToolsDataContext(GetSQLConnectionString)
            Select Case newType
                Case InvoiceManager.InvoiceType.Date_Invoice

                Case InvoiceManager.InvoiceType.Department_Invoice

                Case InvoiceManager.InvoiceType.Group_Invoice

                Case InvoiceManager.InvoiceType.Project_Invoice

                Case InvoiceManager.InvoiceType.Staff_Invoice

                Case InvoiceManager.InvoiceType.WorkCode_Invoice
                    ' LevelOfDetail is read from the row, which both default loaders fill before
                    ' the type, so the list built there matches the final level.
                    Select Case LevelOfDetail
                        Case InvoiceManager.InvoiceDetailLevel.Partial_Detail
                            'workcode partial detail a)regular b)desc T,H,R
                            PartialLineItems = GetWorkCodePartialLineItems()
                        Case InvoiceManager.InvoiceDetailLevel.Full_Detail
                            'workcode full detail a)regular b)desc per tc D,H,R 
                            FullLineItems = GetWorkCodeFullLineItems()
                        ' Any level other than Partial_Detail and Full_Detail, including No_Detail
                        ' and Summary_Detail, yields the summary list.
                        Case Else
                            SummaryLineItems = GetWorkCodeSummaryLineItems()
                            'workcode summary a)regular  b)desc T
                    End Select
            End Select
        End Using
    End Sub
    Private Sub OnLevelOfDetailChanged() Handles Me.LevelOfDetailChanged
        ' Rebuilds the list for the new detail level, but only while InvoiceTypeNew is
        ' WorkCode_Invoice; the level-to-list mapping is the same as in OnInvoiceTypeChanged.
        Select Case InvoiceTypeNew
            Case InvoiceManager.InvoiceType.Date_Invoice

            Case InvoiceManager.InvoiceType.Department_Invoice

            Case InvoiceManager.InvoiceType.Group_Invoice

            Case InvoiceManager.InvoiceType.Project_Invoice

            Case InvoiceManager.InvoiceType.Staff_Invoice

            Case InvoiceManager.InvoiceType.WorkCode_Invoice
                Select Case LevelOfDetail
                    Case InvoiceManager.InvoiceDetailLevel.Partial_Detail
                        PartialLineItems = GetWorkCodePartialLineItems()
                    Case InvoiceManager.InvoiceDetailLevel.Full_Detail
                        FullLineItems = GetWorkCodeFullLineItems()
                    Case Else 'show all
                        SummaryLineItems = GetWorkCodeSummaryLineItems()
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Sums the override of every item in FullLineItems and stores the total as both SummaryAmount
    ''' and Amount: overrides 100, 200 and 150 give 450.
    ''' </summary>
    Private Sub OnWorkCodeFullItemOverrideChanged()
        Dim Total As Double = 0
        ' Only the current list is summed, so items from an earlier rebuild that still carry this
        ' handler contribute nothing.
        For Each item As WorkCodeFullLineItem In FullLineItems
            Total += item.Override
        Next
        SummaryAmount = Total
        ' Going through the Amount setter means InvoiceTotalChanged fires only when the total
        ' actually moved.
        Amount = Total
    End Sub
    ''' <summary>
    ''' Builds summary lines from the invoice's time cards, one per card, then folds together the
    ''' items whose ItemID matches.
    ''' </summary>
    Private Function GetWorkCodeSummaryLineItems() As List(Of WorkCodeSummaryLineItem)
        Dim ReturnList As New List(Of WorkCodeSummaryLineItem)
        Dim TotalHours As Double = 0
        Dim TotalBill As Double = 0
        Dim TotalVar As Double = 0
        Dim tmplist As New List(Of WorkCodeSummaryLineItem)
        Dim org As Double
        Dim bill As Double

        For Each tc As TimeCard In InvoiceTimeCards
            ' The original is billable time times rate, and the billed amount adds the card's
            ' markup: 2.5 hours at 80 with a markup of 20 gives 200 and 220.
            org = tc.BillableTime * tc.BillableRate
            bill = (tc.BillableTime * tc.BillableRate) + tc.MarkUpDollars

            Dim SummaryItems As New WorkCodeSummaryLineItem(org, bill)
            SummaryItems.InvoiceID = InvoiceID
            SummaryItems.SortOrder = 0.0
            ' Every item gets the same description, the invoice's BillingDesc with merge fields
            ' filled for InvoiceDate.
            SummaryItems.Description = InsertInvoiceMergeFields(BillingDesc, InvoiceDate)
            tmplist.Add(SummaryItems)
        Next
        ' ItemID is never set above, so all items share ItemID 0 and fold into the first: cards
        ' worth 200/220, 100/100 and 50/60 yield one line of 350/380. An invoice with no cards
        ' gives an empty list.
        For Each CurItem As WorkCodeSummaryLineItem In tmplist
            Dim added As Boolean = False
            ' ReturnList never holds two items with the same ItemID, so at most one index matches
            ' even though the loop does not stop early.
            For i As Integer = 0 To ReturnList.Count - 1
                If ReturnList(i).ItemID = CurItem.ItemID Then
                    ReturnList(i) = CType(ReturnList(i).Combine(CurItem), WorkCodeSummaryLineItem)
                    added = True
                End If
            Next
            If Not added Then
                ReturnList.Add(CurItem)
            End If
        Next
        Return ReturnList
    End Function
    ''' <summary>
    ''' Builds one partial line per work code: each card becomes an item keyed by its work code, and
    ''' items for the same code are then combined.
    ''' </summary>
    Private Function GetWorkCodePartialLineItems() As List(Of WorkCodePartialLineItem)
        'returns the partial detailed work code items with description, hours and rate
        Dim FinalReturn As New List(Of WorkCodePartialLineItem)
        Dim TmpList As New List(Of WorkCodePartialLineItem)
        Dim org As Double
        Dim bill As Double

        For Each tc As TimeCard In InvoiceTimeCards
            org = tc.BillableTime * tc.BillableRate
            bill = (tc.BillableTime * tc.BillableRate) + tc.MarkUpDollars
            Dim PartialLineItem As New WorkCodePartialLineItem(org, bill)
            PartialLineItem.InvoiceID = InvoiceID
            ' The work code becomes ItemID, which is what the combining loop below matches on.
            PartialLineItem.ItemID = tc.WorkCodeID
            ' The description is the work code's description with merge fields filled for
            ' InvoiceDate; SortOrder is not set and stays 0.
            PartialLineItem.Description = InsertInvoiceMergeFields(GetWorkCodeDescription(tc.WorkCodeID), InvoiceDate)
            TmpList.Add(PartialLineItem)
        Next
        ' The output keeps the order in which each work code is first met, and a combined line
        ' keeps the first card's description: two cards on one code worth 200/220 and 100/100
        ' become one line of 300/320.
        For Each CurItem As WorkCodePartialLineItem In TmpList
            Dim added As Boolean = False
            For i As Integer = 0 To FinalReturn.Count - 1
                If CurItem.ItemID = FinalReturn(i).ItemID Then
                    FinalReturn(i) = CType(FinalReturn(i).Combine(CurItem), WorkCodePartialLineItem)
                    added = True
                End If
            Next
            If Not added Then
                FinalReturn.Add(CurItem)
            End If
        Next
        Return FinalReturn
    End Function
    ''' <summary>
    ''' Builds one full line per time card, without grouping, copying hours, rate and staff from the
    ''' card.
    ''' </summary>
    Private Function GetWorkCodeFullLineItems() As List(Of WorkCodeFullLineItem)
        Dim ReturnList As New List(Of WorkCodeFullLineItem)
        Dim tmpDesc As String
        Dim FullItem As WorkCodeFullLineItem
        Dim org As Double
        Dim bill As Double
        For Each tc As TimeCard In InvoiceTimeCards
            org = tc.BillableTime * tc.BillableRate
            bill = (tc.BillableTime * tc.BillableRate) + tc.MarkUpDollars
            ' Amounts are derived as in the other builders: time × rate for the original, plus
            ' markup for the override.
            FullItem = New WorkCodeFullLineItem(org, bill)

            tmpDesc = ""
            ' DefaultLongWorkCodes chooses the long work-code description over the short one.
            If DefaultLongWorkCodes Then
                tmpDesc = GetWorkCodeLongDescription(tc.WorkCodeID)
            Else
                tmpDesc = GetWorkCodeDescription(tc.WorkCodeID)
            End If
            ' With PrintTimeCardNotes on, the card note is appended after " - ": "Drafting" with
            ' the note "site visit" gives "Drafting - site visit".
            If PrintTimeCardNotes Then
                tmpDesc &= " - " & tc.Note
            End If
            ' TimeCardID is what SaveInvoiceLineItems later uses to find the card again.
            FullItem.TimeCardID = tc.TimeCardID
            FullItem.Description = InsertInvoiceMergeFields(tmpDesc, InvoiceDate)
            FullItem.Hours = tc.BillableTime
            FullItem.Staff = GetStaffFullName(tc.EmployeeID)
            FullItem.Rate = tc.BillableRate
            ReturnList.Add(FullItem)
            ' Each new item reports override edits to OnWorkCodeFullItemOverrideChanged. Hours and
            ' Rate set above go through their plain setters and raise nothing.
            AddHandler FullItem.OverrideChanged, AddressOf OnWorkCodeFullItemOverrideChanged
        Next
        Return ReturnList
    End Function
    ''' <summary>
    ''' Persists the line-item list for the current detail level, and only for WorkCode_Invoice; for
    ''' any other type nothing is written.
    ''' </summary>
    Public Sub SaveInvoiceLineItems()
        Using DB As New OfficeToolsDataContext(GetSQLConnectionString)
            Select Case InvoiceTypeNew
                Case InvoiceManager.InvoiceType.WorkCode_Invoice
                    Select Case LevelOfDetail
                        Case InvoiceManager.InvoiceDetailLevel.Partial_Detail
                            ' Removes every work-code description row for this invoice and submits
                            ' that delete on its own before any insert is queued, so the rows
                            ' written afterwards are the whole set for the invoice.
                            Dim _DeleteItems = From x In DB.tblInvoiceWorkCodeDescriptions Where x.fldIWCDInvoiceID = InvoiceID
                            DB.tblInvoiceWorkCodeDescriptions.DeleteAllOnSubmit(_DeleteItems)
                            DB.SubmitChanges()
                            ' One row per partial item, carrying its description, work code, sort
                            ' order and invoice.
                            For Each item As WorkCodePartialLineItem In PartialLineItems
                                Dim newItem As New tblInvoiceWorkCodeDescription
                                newItem.fldIWCDDescription = item.Description
                                newItem.fldIWCDWorkCodeID = item.ItemID
                                newItem.fldSortOrder = item.SortOrder
                                newItem.fldIWCDInvoiceID = InvoiceID
                                ' The override, converted to Decimal, becomes the stored billable
                                ' total for the line.
                                newItem.TotalBillableDollars = CDec(item.Override)
                                DB.tblInvoiceWorkCodeDescriptions.InsertOnSubmit(newItem)
                            Next
                            ' The queued inserts are written in a second, separate submit.
                            DB.SubmitChanges()
                        Case InvoiceManager.InvoiceDetailLevel.Full_Detail
                            'set the markup to the amount in the item minus the original amount
                            For Each item As WorkCodeFullLineItem In FullLineItems
                                ' Matches the item back to its time card by TimeCardID in the
                                ' current manager.
                                Dim TCs = From tc In InvoiceTimeCards Where tc.TimeCardID = item.TimeCardID
                                ' The markup becomes override minus original: original 200 and
                                ' override 250 store a markup of 50, so time × rate + markup on
                                ' the card equals the override.
                                Dim diff As Double = CDbl(item.Override - item.OriginalAmount)
                                For Each tc As TimeCard In TCs
                                    tc.MarkUpDollars = diff
                                    ' The card's note is replaced by the item's full description,
                                    ' which already holds the work-code text and, with
                                    ' PrintTimeCardNotes on, the earlier note.
                                    tc.Note = item.Description
                                    ' Each card is saved through the manager as soon as it is
                                    ' updated.
                                    InvoiceTimeCards.Save(tc)
                                    ' Only the first matching card is updated and saved.
                                    Exit For
                                Next
                            Next
                        ' Every other level uses the same delete-then-insert sequence as
                        ' Partial_Detail, writing SummaryLineItems instead.
                        Case Else
                            Dim _DeleteItems = From x In DB.tblInvoiceWorkCodeDescriptions Where x.fldIWCDInvoiceID = InvoiceID
                            DB.tblInvoiceWorkCodeDescriptions.DeleteAllOnSubmit(_DeleteItems)
                            DB.SubmitChanges()
                            For Each item As WorkCodeSummaryLineItem In SummaryLineItems
                                Dim newItem As New tblInvoiceWorkCodeDescription
                                newItem.fldIWCDDescription = item.Description
                                newItem.fldIWCDWorkCodeID = item.ItemID
                                newItem.fldSortOrder = item.SortOrder
                                newItem.fldIWCDInvoiceID = InvoiceID
                                newItem.TotalBillableDollars = CDec(item.Override)
                                DB.tblInvoiceWorkCodeDescriptions.InsertOnSubmit(newItem)
                            Next
                            DB.SubmitChanges()
                    End Select
            End Select
        End Using
    End Sub

    Private Sub UpdateInvoiceAmount()

    End Sub
    Private Sub UpdateInvoiceBalance()

    End Sub
    Private Sub UpdateInvoiceData()

    End Sub
    Private Sub UpdateInvoiceStatus()

    End Sub
    Public Sub DeleteInvoice()

    End Sub
    Private Function GetInvoiceAmount() As Double

    End Function
    Private Function GetInvoiceAmountBeforeDiscount() As Double

    End Function
    Private Function GetCalculatedInvoiceAmount() As Double

    End Function
    Private Function GetTimeCardAmount() As Double

    End Function
    Private Function GetTimeCardHours() As Double

    End Function
    Private Function GetTimeCardAmountBeforeMarkups() As Double

    End Function
    Private Function GetTimeCardExpenses() As Double

    End Function
    Private Function GetTimeCardMileage() As Double

    End Function
    Public Function GetInvoiceBalance() As Double

    End Function
    Public Function GetInvoiceBalanceExcludingLateFees() As Double

    End Function
    Public Function GetInvoiceAmountAfterDiscount() As Double

    End Function
    Public Function GetInvoiceAmountExcludingLateFees() As Double

    End Function
    ''' <summary>
    ''' Returns the distinct work-code descriptions on this invoice's cards for one employee and one
    ''' day, joined with ", ", such as "Research, Drafting"; "" when there are none.
    ''' </summary>
    Private Function GetDescString(ByVal dtTC As Date, ByVal EmpID As Integer) As String
        Dim strSQL As String, Cmd As SqlClient.SqlCommand, Cnx As SqlClient.SqlConnection, Rdr As SqlClient.SqlDataReader
        Dim DescString As String = ""
        'Build connections here
        Cnx = New SqlClient.SqlConnection(GetSQLConnectionString)
        Try
            Cnx.Open()
            '---------------------
            strSQL = "SELECT DISTINCT fldWorkCodeDesc FROM tblTimeCard INNER JOIN valTblWorkCodes ON tblTimeCard.fldTimeCardWorkCodeID = valTblWorkCodes.fldWorkCodeID " & _
            "WHERE fldTimeCardInvoiceID = " & InvoiceID & " AND fldTimeCardEmployeeID = " & EmpID & " AND fldTimeCardDate = '" & dtTC.Date.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "'"
            ' The day is written as yyyyMMdd with the invariant culture, an unseparated date
            ' literal that SQL Server reads the same way under any language setting.
            Cmd = New SqlClient.SqlCommand(strSQL, Cnx)
            Rdr = Cmd.ExecuteReader
            If Rdr.HasRows Then
                While Rdr.Read
                    ' The first description starts the string and each later one is appended after
                    ' ", ".
                    If DescString = "" Then
                        DescString = Rdr("fldWorkCodeDesc")
                    Else
                        DescString += ", " & Rdr("fldWorkCodeDesc")
                    End If
                End While
            End If
            Rdr.Close()
            Cnx.Close()
            Cmd.Dispose()
        Finally
            ' The connection is disposed in Finally, so it is released even when the query throws.
            Cnx.Dispose()
        End Try
        Return DescString
    End Function
    Private Sub UpdateInvoiceBalanceTotals()

    End Sub
    Public Function InvoiceExpenses() As Double

    End Function
    Public Sub UpdateContactInvoiceDefaults()
    End Sub
    Public Sub UpdateTimeCardOverrideDates()


    End Sub
    ''' <summary>
    ''' False when the related time-card collection is Nothing or empty.
    ''' </summary>
    Public Function InvoiceHasTimeCards() As Boolean
        Dim RV As Boolean = False
        If Not InvoiceTable.tblTimeCards Is Nothing Then
            RV = InvoiceTable.tblTimeCards.Count > 0
        End If
        Return RV
    End Function
    Public Function NonZeroInvoice() As Boolean

    End Function
    Public Function ApportionWorkCode(ByVal WorkCodeID As Integer, ByVal OriginalAmount As Double, ByVal OverrideAmount As Double)

    End Function
    Public Sub ApportionSummary(ByVal OriginalAmount As Double, ByVal OverrideAmount As Double)

    End Sub
    Public Sub Apportion(ByVal TargetID As Integer, ByVal OriginalAmount As Double, ByVal OverrideAmount As Double)

    End Sub
    Private Function BuildSummaryParagraph() As String

    End Function
    Private Function BuildBillingAddress() As String

    End Function
    Private Function CheckLateFeeInterval(ByVal LateChargeIntervalUnits As Integer) As Date

    End Function
    Private Function CalculateLateFees() As Double

    End Function
    ''' <summary>
    ''' Chooses the description builders from the sum of InvoiceTypeNew and LevelOfDetail taken as
    ''' numbers. The sum alone picks the case, so every type and level pairing has to land on a
    ''' distinct sum, and a sum not listed runs nothing.
    ''' </summary>
    Private Sub BuildInvoiceDescriptions()
        Select Case InvoiceTypeNew + LevelOfDetail
            'workcodes
            Case 258
                ' This sum also runs the partial-detail step once the work-code rows exist.
                BuildWorkCodeDescriptions()
                BuildPartialDetailDescriptions()
            Case 514
                BuildWorkCodeDescriptions()
            Case 1026
                BuildWorkCodeDescriptions()
                'departments
            Case 259
                ' This sum also runs the department summary step after the department rows.
                BuildDepartmentDescriptions()
                BuildDepartmentSummaryDescriptions()
            Case 515
                BuildDepartmentDescriptions()
            Case 1027
                BuildDepartmentDescriptions()
                'groups
            Case 260
                ' This sum also runs the group summary step after the group rows.
                BuildGroupDescriptions()
                BuildGroupSummaryDescriptions()
            Case 516
                BuildGroupDescriptions()
            Case 1028
                BuildGroupDescriptions()
                'projects
            Case 264
                ' This sum also runs the project summary step after the project rows.
                BuildProjectDescriptions()
                BuildProjectSummaryDescriptions()
            Case 520
                BuildProjectDescriptions()
            Case 1032
                BuildProjectDescriptions()
                'staff
            Case 7
                ' All staff sums start with the staff rows.
                BuildStaffDescriptions()
            Case 263
                BuildStaffDescriptions()
            Case 519
                BuildStaffDescriptions()
            Case 1031
                BuildStaffDescriptions()
            Case 261, 517, 1029
                ' These sums follow the staff rows with ValidateDSInvoice, which fills the
                ' per-employee, per-day descriptions.
                BuildStaffDescriptions()
                ValidateDSInvoice()
            Case 262
                BuildStaffDescriptions()
                BuildStaffSummaryDescriptions()
            Case 518, 1030
                BuildStaffDescriptions()
                ValidateDSInvoice()
        End Select
    End Sub
    ''' <summary>
    ''' Brings tblInvoiceWorkCodeDescription in line with the invoice's cards: rows for work codes
    ''' no longer on the cards are removed, then one row is inserted for each work code that has
    ''' none.
    ''' </summary>
    Private Sub BuildWorkCodeDescriptions()
        ' FixWorkCodeInvoices runs first, before stale rows are removed and before this method
        ' opens its connection.
        FixWorkCodeInvoices()
        Dim Cnx As New SqlClient.SqlConnection(GetSQLConnectionString), Cmd As SqlClient.SqlCommand, Rdr As SqlClient.SqlDataReader
        Try
            ' RemoveCurrentWorkCodeAssociations opens its own connection and finishes before this
            ' method's query starts.
            RemoveCurrentWorkCodeAssociations()
            Dim strGetInfo As String = "SELECT fldTimeCardWorkCodeID, valtblWorkCodes.fldSortOrder, fldWorkCodeDesc, fldWorkCodeLongDescription, " & _
                "Sum(([fldTimeCardBillableTime]*[fldTimeCardBillableRate])+[fldTimeCardMarkUpDollars]) AS TotalBillableDollars " & _
                "FROM (tblTimeCard INNER JOIN valTblWorkCodes ON tblTimeCard.fldTimeCardWorkCodeID = valTblWorkCodes.fldWorkCodeID) " & _
                "INNER JOIN tblEmployees ON tblTimeCard.fldTimeCardEmployeeID = tblEmployees.fldEmployeeID " & _
                "WHERE tblTimeCard.fldTimeCardInvoiceID = " & InvoiceID & " " & _
                "GROUP BY fldTimeCardWorkCodeID, valtblWorkCodes.fldSortOrder, fldWorkCodeDesc, fldWorkCodeLongDescription;"
            ' The query groups the cards by work code and totals time × rate + markup for each:
            ' cards of 200 + 20 and 100 + 0 on one code give 320.
            Cmd = New SqlClient.SqlCommand(strGetInfo, Cnx)
            Cnx.Open()
            Rdr = Cmd.ExecuteReader
            ' Check and insert statements are collected first because the open reader keeps the
            ' connection busy, and SqlClient refuses another command on that connection until the
            ' reader closes unless multiple active result sets are enabled.
            Dim FinalInsList As New List(Of KeyValuePair(Of String, String))
            While Rdr.Read
                If Not Rdr("fldTimeCardWorkCodeID") Is Nothing Then
                    Dim InsertCheckSQL As Object
                    Dim InsertSQL As String, Params() As Object
                    Dim WorkCodeID As Integer, WorkCodeDecription As String, SortOrder As Integer, WorkCodeAmount As Double
                    InsertCheckSQL = "SELECT fldID, fldIWCDInvoiceID, fldIWCDWorkCodeID, fldIWCDDescription, fldSortOrder, TotalBillableDollars FROM tblInvoiceWorkCodeDescription WHERE fldIWCDInvoiceID = " & InvoiceID & " " & _
                    "AND fldIWCDWorkCodeID = " & Rdr("fldTimeCardWorkCodeID")
                    InsertSQL = "INSERT INTO tblInvoiceWorkCodeDescription (fldIWCDInvoiceID, fldIWCDWorkCodeID, fldSortOrder, fldIWCDDescription, TotalBillableDollars) VALUES ({0}, {1}, {2}, '{3}', {4})"

                    WorkCodeID = Rdr("fldTimeCardWorkCodeID")
                    ' CInt rounds a fractional sort order to a whole number.
                    SortOrder = CInt(nz(Rdr("fldSortOrder"), 0))
                    ' With DefaultLongWorkCodes on, an empty long description falls back to the
                    ' description already stored for this invoice and work code, read through
                    ' DLookup.
                    If DefaultLongWorkCodes Then
                        Dim tmp As String
                        tmp = nz(Rdr("fldWorkCodeLongDescription"), "")
                        If tmp = "" Then 'use an existing long description for this invoice/work code pair
                            tmp = nz(DLookup("fldIWCDDescription", "tblInvoiceWorkCodeDescription", String.Format("fldIWCDWorkCodeID = {0} AND fldIWCDInvoiceID = {1}", WorkCodeID, InvoiceID)), "")
                        End If
                        WorkCodeDecription = tmp
                    Else
                        WorkCodeDecription = Rdr("fldWorkCodeDesc")
                    End If
                    ' A NULL total is taken as 0.
                    WorkCodeAmount = nz(Rdr("TotalBillableDollars"), CDbl(0))
                    ' Single quotes in the description are doubled so it stays one SQL string
                    ' literal: O'Hara becomes O''Hara.
                    Params = New Object() {InvoiceID, WorkCodeID, SortOrder, WorkCodeDecription.Replace("'", "''"), WorkCodeAmount}
                    ' Each pair holds the existence check as key and the finished insert as value.
                    Dim TmpInsKeyVal As New KeyValuePair(Of String, String)(InsertCheckSQL, String.Format(InsertSQL, Params))
                    FinalInsList.Add(TmpInsKeyVal)
                End If
            End While
            Rdr.Close()
            ' Runs after the reader is closed: for each work code the check runs, and the insert
            ' follows only when it returns no rows.
            For Each CurPair As KeyValuePair(Of String, String) In FinalInsList
                Cmd = New SqlClient.SqlCommand(CurPair.Key, Cnx)
                'Check needs to return true or false that record exists
                Rdr = Cmd.ExecuteReader
                Dim HasRows As Boolean = Rdr.HasRows
                Rdr.Close()
                ' Existing rows are left as they are, so their description and
                ' TotalBillableDollars are not refreshed from the cards here.
                If Not HasRows Then
                    Cmd = New SqlClient.SqlCommand(CurPair.Value, Cnx)
                    Cmd.ExecuteNonQuery()
                End If
            Next
            Cnx.Close()
            Cmd.Dispose()
        Finally
            Cnx.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Brings tblInvoiceProjectDescriptions in line with the projects on the invoice's cards,
    ''' grouping cards without a project under project 0.
    ''' </summary>
    Private Sub BuildProjectDescriptions()
        ' Cards on this invoice with no project are set to project 0 in the database first, so
        ' they count as project 0 in the removal check and in the query below.
        Utility.RunSQL("UPDATE tblTimeCard SET fldTimeCardProjectID = 0 WHERE fldTimeCardInvoiceID = " & InvoiceID & " " & _
            "AND fldTimeCardProjectID Is Null")
        RemoveCurrentProjectAssociations()
        Dim Cnx As New SqlClient.SqlConnection(GetSQLConnectionString), Cmd As SqlClient.SqlCommand, Rdr As SqlClient.SqlDataReader
        ' For each card the query yields its project ID and a text of the form "year -
        ' description", or "year - alias - description" when an alias exists; cards whose project
        ' is not found become ID 0 described as 'Other'.
        Dim strSQL As String = "SELECT DISTINCT fldProjectID, fldProjectDescription, fldBillingDesc " & _
            "FROM tblTimeCard INNER JOIN (SELECT tblTimeCard.fldTimeCardID, CASE IsNull([qryProjectDescriptions].[fldProjectID], 0) " & _
            "WHEN 0 THEN 0 ELSE qryProjectDescriptions.fldProjectID END AS fldProjectID, CASE IsNull([qryProjectDescriptions].[fldProjectID], 0) " & _
            "WHEN 0 THEN 'Other' ELSE [ProjectDesc] END AS fldProjectDescription, qryProjectDescriptions.fldBillingDesc " & _
            "FROM tblTimeCard LEFT JOIN (SELECT tblProject.fldProjectID, CASE IsNull(tblProject.fldProjectAlias, '') " & _
            "WHEN '' THEN CAST(tblProject.fldProjectYear AS nvarchar) + ' - ' + valTblProjectDescriptions.fldProjectDescription ELSE CAST(tblProject.fldProjectYear AS nvarchar) + ' - ' + tblProject.fldProjectAlias + ' - ' + valTblProjectDescriptions.fldProjectDescription END as ProjectDesc," & _
            "tblProject.fldProjectAlias, tblProject.fldProjectContactID, tblProject.fldProjectNumber, " & _
            " tblProject.fldProjectYear, tblProject.fldProjectCompleted, valTblProjectDescriptions.fldBillingDesc, " & _
            " valTblProjectDescriptions.fldProjectDescription FROM tblProject LEFT JOIN valTblProjectDescriptions " & _
            " ON tblProject.fldProjectDescriptionID = valTblProjectDescriptions.fldProjectDescID) AS qryProjectDescriptions " & _
            " ON tblTimeCard.fldTimeCardProjectID = qryProjectDescriptions.fldProjectID) AS qryTimeCardProjects ON tblTimeCard.fldTimeCardID = qryTimeCardProjects.fldTimeCardID " & _
            "WHERE fldTimeCardInvoiceID = " & InvoiceID
        Cmd = New SqlClient.SqlCommand(strSQL, Cnx)
        Dim FinalList As New List(Of KeyValuePair(Of String, String))
        Cnx.Open()
        Rdr = Cmd.ExecuteReader
        While Rdr.Read
            ' These locals shadow the class properties inside the loop; InvoiceID is copied from
            ' Me.InvoiceID, so both statements carry the invoice's own ID.
            Dim InvoiceID As Integer, ProjectID As Integer, Description As String
            Dim InsCheck As Object, InsExecute As String
            InvoiceID = Me.InvoiceID
            ProjectID = nz(Rdr("fldProjectID"), CInt(0))
            Description = ""

            ' A non-empty billing description set for the project description wins over the
            ' project text built by the query.
            If nz(Rdr.Item("fldBillingDesc"), "") = "" Then
                'setup in valprojectdescriptions
                Description = nz(Rdr("fldProjectDescription"), "")
            Else
                Description = Rdr.Item("fldBillingDesc")
            End If
            ' Counting rows lets ExecuteScalar return 0 when the project has no row yet.
            InsCheck = "SELECT COUNT(fldInvoiceProjectDescriptionID) FROM tblInvoiceProjectDescriptions WHERE fldInvoiceID = " & InvoiceID & " " & _
            "AND fldProjectID = " & Rdr("fldProjectID")
            InsExecute = "INSERT INTO tblInvoiceProjectDescriptions (fldInvoiceID, fldProjectID, fldInvoiceProjectDescription) Values ({0}, {1}, '{2}')"
            FinalList.Add(New KeyValuePair(Of String, String)(InsCheck, String.Format(InsExecute, InvoiceID, ProjectID, Description.Replace("'", "''"))))
        End While
        Rdr.Close()
        For Each tmpKVP As KeyValuePair(Of String, String) In FinalList
            Dim CheckExists As Integer
            Cmd = New SqlClient.SqlCommand(tmpKVP.Key, Cnx)
            CheckExists = CInt(Cmd.ExecuteScalar)
            ' Inserts only for projects without a row; an existing row keeps its text.
            If CheckExists = 0 Then
                Cmd = New SqlClient.SqlCommand(tmpKVP.Value, Cnx)
                Cmd.ExecuteNonQuery()
            End If
        Next
        Cnx.Close()
        Cmd.Dispose()
        Cnx.Dispose()
    End Sub
    ''' <summary>
    ''' Brings tblInvoiceStaffDescriptions in line with the employees on the invoice's cards, one
    ''' row per employee named "first last".
    ''' </summary>
    Private Sub BuildStaffDescriptions()
        RemoveCurrentStaffAssociations()
        Dim Cnx As New SqlClient.SqlConnection(GetSQLConnectionString), Cmd As SqlClient.SqlCommand, Rdr As SqlClient.SqlDataReader
        ' Under SQL Server's default settings a NULL first or last name makes the joined name
        ' NULL; that value goes through nz with "" before it is stored.
        Dim strSQL As String = "SELECT DISTINCT fldEmployeeID, fldFirstName + ' ' + fldLastName as fldStaffDescription FROM tblTimeCard INNER JOIN tblEmployees ON tblTimeCard.fldTimeCardEmployeeID = tblEmployees.fldEmployeeID WHERE fldTimeCardInvoiceID = " & InvoiceID
        Cmd = New SqlClient.SqlCommand(strSQL, Cnx)
        Cnx.Open()
        Rdr = Cmd.ExecuteReader
        Dim FinalList As New List(Of KeyValuePair(Of String, Object()))
        ' The insert is parameterized, so the name is passed as a parameter value rather than
        ' spliced into the SQL text.
        Dim InsExecute As String = "INSERT INTO tblInvoiceStaffDescriptions (fldInvoiceID, fldStaffID, fldStaffDescription) VALUES (@InvoiceID, @ItemID, @Description)"
        While Rdr.Read
            Dim InsCheck As Object
            InsCheck = "SELECT COUNT(fldInvoiceStaffDescriptionID) FROM tblInvoiceStaffDescriptions WHERE fldInvoiceID = " & InvoiceID & " " & _
            "AND fldStaffID = " & Rdr("fldEmployeeID")
            ' Each entry keeps the check text together with the three values the insert will bind.
            FinalList.Add(New KeyValuePair(Of String, Object())(InsCheck, New Object() {InvoiceID, Rdr("fldEmployeeID"), nz(Rdr("fldStaffDescription"), "")}))
        End While
        Rdr.Close()
        For Each tmpKVP As KeyValuePair(Of String, Object()) In FinalList
            Dim CheckExists As Integer
            Cmd = New SqlClient.SqlCommand(tmpKVP.Key, Cnx)
            ' A count of 0 means the employee has no row for this invoice yet; otherwise the
            ' existing row is kept.
            CheckExists = CInt(Cmd.ExecuteScalar)
            If CheckExists = 0 Then
                Cmd = New SqlClient.SqlCommand(InsExecute, Cnx)
                Cmd.Parameters.AddWithValue("@InvoiceID", tmpKVP.Value(0))
                Cmd.Parameters.AddWithValue("@ItemID", tmpKVP.Value(1))
                Cmd.Parameters.AddWithValue("@Description", tmpKVP.Value(2))
                Cmd.ExecuteNonQuery()
            End If
        Next
        Cnx.Close()
        Cmd.Dispose()
        Cnx.Dispose()
    End Sub
    ''' <summary>
    ''' Same pattern for departments: each department reached through a work code on the invoice's
    ''' cards gets one row, and work codes without a department map to department 0.
    ''' </summary>
    Private Sub BuildDepartmentDescriptions()
        RemoveCurrentDepartmentAssociations()
        Dim Cnx As New SqlClient.SqlConnection(GetSQLConnectionString), Cmd As SqlClient.SqlCommand, Rdr As SqlClient.SqlDataReader
        Dim DeptValues As New List(Of Object())
        Cnx.Open()
        ' A work code linked to several departments yields one row per department; with no link
        ' the ID is 0 and the description NULL, stored as "" via nz.
        Dim strSQL As String = "SELECT DISTINCT fldWorkCodeDeptID AS fldDepartmentID, fldDepartmentDescription FROM tblTimeCard INNER JOIN (SELECT valTblWorkCodes.fldWorkCodeID, " & _
            "CASE IsNull(qryWorkCodeDeptRelationships.fldWorkCodeID, 0) WHEN 0 THEN 0 ELSE qryWorkCodeDeptRelationships.fldWorkCodeDeptID END AS fldWorkCodeDeptID, qryWorkCodeDeptRelationships.fldWCDeptDesc AS fldDepartmentDescription " & _
            "FROM valTblWorkCodes LEFT JOIN (SELECT tblWorkCodeDeptRelationships.fldWorkCodeID, tblWorkCodeDeptRelationships.fldWorkCodeDeptID, valTblWorkCodeDepts.fldWCDeptDesc " & _
            "FROM valTblWorkCodeDepts INNER JOIN tblWorkCodeDeptRelationships ON valTblWorkCodeDepts.fldWCDeptID = tblWorkCodeDeptRelationships.fldWorkCodeDeptID ) AS " & _
            "qryWorkCodeDeptRelationships ON valTblWorkCodes.fldWorkCodeID = qryWorkCodeDeptRelationships.fldWorkCodeID) AS qryWorkCodeDepartments ON tblTimeCard.fldTimeCardWorkCodeID = " & _
            "qryWorkCodeDepartments.fldWorkCodeID WHERE fldTimeCardInvoiceID = " & InvoiceID
        Cmd = New SqlClient.SqlCommand(strSQL, Cnx)
        Rdr = Cmd.ExecuteReader
        Dim FinalList As New List(Of KeyValuePair(Of String, String))
        While Rdr.Read
            Dim InsCheck As String, InsExecute As String
            InsCheck = "SELECT COUNT(fldInvoiceDepartmentDescriptionID) FROM tblInvoiceDepartmentDescriptions WHERE fldInvoiceID = @InvoiceID AND fldDepartmentID = @ItemID"
            InsExecute = "INSERT INTO tblInvoiceDepartmentDescriptions (fldInvoiceID, fldDepartmentID, fldDepartmentDescription) VALUES (@InvoiceID, @ItemID, @Description)"
            ' The statement texts are the same for every row; the per-row values go to DeptValues,
            ' added in the same iteration so index i of both lists refers to the same department.
            FinalList.Add(New KeyValuePair(Of String, String)(InsCheck, InsExecute))
            DeptValues.Add(New Object() {InvoiceID, Rdr("fldDepartmentID"), nz(Rdr("fldDepartmentDescription"), "")})
        End While
        Rdr.Close()
        For i As Integer = 0 To FinalList.Count - 1
            Dim tmpKVP As KeyValuePair(Of String, String) = FinalList(i)
            Dim CheckExists As Integer
            Cmd = New SqlClient.SqlCommand(tmpKVP.Key, Cnx)
            ' Both the check and the insert bind the same invoice and department values by name.
            Cmd.Parameters.AddWithValue("@InvoiceID", DeptValues(i)(0))
            Cmd.Parameters.AddWithValue("@ItemID", DeptValues(i)(1))
            CheckExists = CInt(Cmd.ExecuteScalar)
            If CheckExists = 0 Then
                Cmd = New SqlClient.SqlCommand(tmpKVP.Value, Cnx)
                Cmd.Parameters.AddWithValue("@InvoiceID", DeptValues(i)(0))
                Cmd.Parameters.AddWithValue("@ItemID", DeptValues(i)(1))
                Cmd.Parameters.AddWithValue("@Description", DeptValues(i)(2))
                Cmd.ExecuteNonQuery()
            End If
        Next
        Cnx.Close()
        Cmd.Dispose()
        Cnx.Dispose()
    End Sub
    ''' <summary>
    ''' Same pattern for work-code groups: each group reached through a work code on the invoice's
    ''' cards gets one row, and work codes without a group map to group 0 described as 'Other'.
    ''' </summary>
    Private Sub BuildGroupDescriptions()
        RemoveCurrentGroupAssociations()
        Dim Cnx As New SqlClient.SqlConnection(GetSQLConnectionString), Cmd As SqlClient.SqlCommand, Rdr As SqlClient.SqlDataReader
        Dim GroupValues As New List(Of Object())
        Cnx.Open()
        Dim strSQL As String = "SELECT DISTINCT fldGroupID, fldGroupDescription FROM tblTimeCard INNER JOIN (SELECT valTblWorkCodes.fldWorkCodeID, " & _
            "CASE IsNull([qryWorkCodeGroupRelationships].[fldWorkCodeID], 0) WHEN 0 THEN 0 ELSE [qryWorkCodeGroupRelationships].[fldWorkCodeGroupID] END AS fldGroupID, " & _
            " CASE IsNull([qryWorkCodeGroupRelationships].[fldWorkCodeID], 0) WHEN 0 THEN 'Other' ELSE [qryWorkCodeGroupRelationships].[fldWorkCodeGroupDescription] END " & _
            "AS fldGroupDescription FROM valTblWorkCodes LEFT JOIN (SELECT tblWorkCodeGroupRelationships.fldWorkCodeID, " & _
            " tblWorkCodeGroupRelationships.fldWorkCodeGroupID, valtblWorkCodeGroups.fldWorkCodeGroupDescription FROM tblWorkCodeGroupRelationships INNER JOIN valtblWorkCodeGroups " & _
            " ON tblWorkCodeGroupRelationships.fldWorkCodeGroupID = valtblWorkCodeGroups.fldWorkCodeGroupID ) AS qryWorkCodeGroupRelationships " & _
            "ON valTblWorkCodes.fldWorkCodeID = qryWorkCodeGroupRelationships.fldWorkCodeID) AS qryWorkCodeGroups ON tblTimeCard.fldTimeCardWorkCodeID = " & _
            "qryWorkCodeGroups.fldWorkCodeID WHERE fldTimeCardInvoiceID = " & InvoiceID
        Cmd = New SqlClient.SqlCommand(strSQL, Cnx)
        Rdr = Cmd.ExecuteReader
        Dim FinalList As New List(Of KeyValuePair(Of String, String))
        While Rdr.Read
            Dim InsCheck As String, InsExecute As String
            InsCheck = "SELECT COUNT(fldInvoiceGroupDescriptionID) FROM tblInvoiceGroupDescriptions WHERE fldInvoiceID = @InvoiceID AND fldGroupID = @ItemID"
            InsExecute = "INSERT INTO tblInvoiceGroupDescriptions (fldInvoiceID, fldGroupID, fldGroupDescription) VALUES (@InvoiceID, @ItemID, @Description)"
            ' As with departments, the texts repeat per row and GroupValues, filled in the same
            ' iteration, supplies the values at the matching index.
            FinalList.Add(New KeyValuePair(Of String, String)(InsCheck, InsExecute))
            GroupValues.Add(New Object() {InvoiceID, Rdr("fldGroupID"), nz(Rdr("fldGroupDescription"), "")})
        End While
        Rdr.Close()
        For i As Integer = 0 To FinalList.Count - 1
            Dim tmpKVP As KeyValuePair(Of String, String) = FinalList(i)
            Dim CheckExists As Integer
            Cmd = New SqlClient.SqlCommand(tmpKVP.Key, Cnx)
            Cmd.Parameters.AddWithValue("@InvoiceID", GroupValues(i)(0))
            Cmd.Parameters.AddWithValue("@ItemID", GroupValues(i)(1))
            ' An existing row for the group is kept unchanged; only missing groups are inserted.
            CheckExists = CInt(Cmd.ExecuteScalar)
            If CheckExists = 0 Then
                Cmd = New SqlClient.SqlCommand(tmpKVP.Value, Cnx)
                Cmd.Parameters.AddWithValue("@InvoiceID", GroupValues(i)(0))
                Cmd.Parameters.AddWithValue("@ItemID", GroupValues(i)(1))
                Cmd.Parameters.AddWithValue("@Description", GroupValues(i)(2))
                Cmd.ExecuteNonQuery()
            End If
        Next
        Cnx.Close()
        Cmd.Dispose()
        Cnx.Dispose()
    End Sub
    ''' <summary>
    ''' Fills tblInvoiceDSDesc with one row per employee and day on the invoice's cards, each
    ''' holding that day's work-code descriptions.
    ''' </summary>
    Private Sub ValidateDSInvoice()
        Dim strSQL As String, Cmd As SqlClient.SqlCommand, Rdr As SqlClient.SqlDataReader, Cnx As SqlClient.SqlConnection
        Cnx = New SqlClient.SqlConnection(GetSQLConnectionString)
        ' DISTINCT yields each employee and date pair once, however many cards share it.
        strSQL = "SELECT DISTINCT fldTimeCardEmployeeID, fldTimeCardDate FROM tblTimeCard " & _
        "INNER JOIN valTblWorkCodes ON tblTimeCard.fldTimeCardWorkCodeID = valTblWorkCodes.fldWorkCodeID " & _
        "WHERE tblTimeCard.fldTimeCardInvoiceID = " & InvoiceID
        Cmd = New SqlClient.SqlCommand(strSQL, Cnx)
        Cnx.Open()
        Rdr = Cmd.ExecuteReader
        Dim FinalList As New List(Of KeyValuePair(Of String, String))
        ' DeleteDSInvDesc is called only when the invoice has at least one matching card, before
        ' the rows are read.
        If Rdr.HasRows Then DeleteDSInvDesc()
        While Rdr.Read
            Dim CheckSQL As String
            Dim InsSQL As String, Params() As Object
            ' The check splices the date in its default string form from the reader, while the
            ' description lookup formats the same date as yyyyMMdd.
            CheckSQL = "SELECT COUNT(fldInvoiceDSInvID) FROM tblInvoiceDSDesc WHERE fldInvoiceDSInvID = " & InvoiceID & " AND " & _
            "fldInvoiceDSEmpID = " & Rdr("fldTimeCardEmployeeID") & " AND " & _
            "fldInvoiceDSDate = '" & Rdr("fldTimeCardDate") & "'"
            ' GetDescString opens its own connection, so it can query while this method's reader
            ' is still open on Cnx; quotes in the result are doubled for the literal.
            Params = New Object() {InvoiceID, Rdr("fldTimeCardEmployeeID"), Rdr("fldTimeCardDate"), GetDescString(Rdr("fldTimeCardDate"), Rdr("fldTimeCardEmployeeID")).Replace("'", "''")}
            InsSQL = "INSERT INTO tblInvoiceDSDesc (fldInvoiceDSInvID, fldInvoiceDSEmpID, fldInvoiceDSDate, fldInvoiceDSDescription) VALUES ({0}, {1}, '{2}', '{3}')"
            FinalList.Add(New KeyValuePair(Of String, String)(CheckSQL, String.Format(InsSQL, Params)))
        End While
        Rdr.Close()
        For Each tmpKVP As KeyValuePair(Of String, String) In FinalList
            Cmd = New SqlClient.SqlCommand(tmpKVP.Key, Cnx)
            Dim Cnt As Integer = CInt(Cmd.ExecuteScalar)
            ' Rows already present for an employee and day are kept unchanged.
            If Cnt = 0 Then
                Cmd = New SqlClient.SqlCommand(tmpKVP.Value, Cnx)
                Cmd.ExecuteNonQuery()
            End If
        Next
        Cnx.Close()
        Cmd.Dispose()
        Cnx.Dispose()
    End Sub
    Private Sub CreateDSDesc()

    End Sub
    Private Sub DeleteDSInvDesc()

    End Sub
    Private Sub BuildPartialDetailDescriptions()
        Using DB As New OfficeToolsDataContext(GetSQLConnectionString)

        End Using
        FixWorkCodeInvoices()
    End Sub
    Private Sub BuildProjectSummaryDescriptions()

    End Sub
    Private Sub BuildStaffSummaryDescriptions()


    End Sub
    Private Sub BuildDepartmentSummaryDescriptions()


    End Sub
    Private Sub BuildGroupSummaryDescriptions()
    End Sub
    ''' <summary>
    ''' Deletes this invoice's work-code description rows whose work code no longer appears on any
    ''' of the invoice's cards.
    ''' </summary>
    Private Sub RemoveCurrentWorkCodeAssociations()
        Dim Cnx As New SqlClient.SqlConnection(GetSQLConnectionString), Cmd As SqlClient.SqlCommand, Rdr As SqlClient.SqlDataReader
        Dim strPreResults As String = "SELECT fldID, fldIWCDInvoiceID, fldIWCDWorkCodeID, fldIWCDDescription FROM tblInvoiceWorkCodeDescription WHERE fldIWCDInvoiceID = " & InvoiceID
        Cmd = New SqlClient.SqlCommand(strPreResults, Cnx)
        Cnx.Open()
        Rdr = Cmd.ExecuteReader
        ' Keyed by the row's fldID so each delete targets one row; the checks are queued because
        ' the reader holds the connection.
        Dim PreList As New Dictionary(Of Integer, String)
        While Rdr.Read
            Dim WCID As Object, ID As Integer, CheckSQL As Object
            WCID = Rdr("fldIWCDWorkCodeID")
            ID = Rdr("fldID")
            CheckSQL = "SELECT COUNT(DISTINCT tblTimeCard.fldTimeCardWorkCodeID) FROM (tblTimeCard INNER JOIN valTblWorkCodes ON tblTimeCard.fldTimeCardWorkCodeID = valTblWorkCodes.fldWorkCodeID) " & _
            "INNER JOIN tblEmployees ON tblTimeCard.fldTimeCardEmployeeID = tblEmployees.fldEmployeeID WHERE tblTimeCard.fldTimeCardInvoiceID = " & InvoiceID & " AND tblTimeCard.fldTimeCardWorkCodeID = " & WCID
            PreList.Add(ID, CheckSQL)
        End While
        Rdr.Close()
        For Each pair As KeyValuePair(Of Integer, String) In PreList
            Dim cc As Integer, RemoveSQL As String
            Cmd = New SqlClient.SqlCommand(pair.Value, Cnx)
            cc = CInt(Cmd.ExecuteScalar)
            ' A count of 0 means no card on the invoice still uses that work code.
            If cc = 0 Then
                RemoveSQL = String.Format("DELETE FROM tblInvoiceWorkCodeDescription WHERE fldID = {0}", pair.Key)
                Cmd = New SqlClient.SqlCommand(RemoveSQL, Cnx)
                Cmd.ExecuteNonQuery()
            End If
        Next
        Cnx.Close()
        Cnx.Dispose()
    End Sub
    ''' <summary>
    ''' Deletes project description rows whose project no longer matches any of the invoice's cards,
    ''' using the same project-0 mapping as BuildProjectDescriptions, so a project-0 row stays while
    ''' any card lacks a project.
    ''' </summary>
    Private Sub RemoveCurrentProjectAssociations()
        Dim Cnx As New SqlClient.SqlConnection(GetSQLConnectionString), Cmd As SqlClient.SqlCommand, Rdr As SqlClient.SqlDataReader
        Dim strPreResults As String = "SELECT fldInvoiceProjectDescriptionID, fldInvoiceID, fldProjectID, fldInvoiceProjectDescription FROM tblInvoiceProjectDescriptions WHERE fldInvoiceID = " & InvoiceID
        Cmd = New SqlClient.SqlCommand(strPreResults, Cnx)
        Cnx.Open()
        Rdr = Cmd.ExecuteReader
        Dim PreList As New List(Of KeyValuePair(Of String, String))
        While Rdr.Read
            Dim CheckSQL As Object, DeleteSQL As Object
            CheckSQL = "SELECT COUNT(DISTINCT tblTimeCard.fldTimeCardID) FROM tblTimeCard INNER JOIN (SELECT tblTimeCard.fldTimeCardID, CASE IsNull([qryProjectDescriptions].[fldProjectID], 0) " & _
            "WHEN 0 THEN 0 ELSE qryProjectDescriptions.fldProjectID END AS fldProjectID, CASE IsNull([qryProjectDescriptions].[fldProjectID], 0) " & _
            "WHEN 0 THEN 'Other' ELSE [ProjectDesc] END AS fldProjectDescription, qryProjectDescriptions.fldBillingDesc " & _
            "FROM tblTimeCard LEFT JOIN (SELECT tblProject.fldProjectID, CASE IsNull(tblProject.fldProjectAlias, '') " & _
            "WHEN '' THEN CAST(tblProject.fldProjectYear AS nvarchar) + ' - ' + valTblProjectDescriptions.fldProjectDescription ELSE CAST(tblProject.fldProjectYear AS nvarchar) + ' - ' + tblProject.fldProjectAlias + ' - ' + valTblProjectDescriptions.fldProjectDescription END as ProjectDesc,tblProject.fldProjectAlias, tblProject.fldProjectContactID, tblProject.fldProjectNumber, " & _
            " tblProject.fldProjectYear, tblProject.fldProjectCompleted, valTblProjectDescriptions.fldBillingDesc, " & _
            " valTblProjectDescriptions.fldProjectDescription FROM tblProject LEFT JOIN valTblProjectDescriptions " & _
            " ON tblProject.fldProjectDescriptionID = valTblProjectDescriptions.fldProjectDescID) AS qryProjectDescriptions " & _
            " ON tblTimeCard.fldTimeCardProjectID = qryProjectDescriptions.fldProjectID) AS qryTimeCardProjects ON (tblTimeCard.fldTimeCardID=qryTimeCardProjects.fldTimeCardID)WHERE fldTimeCardInvoiceID = " & InvoiceID & " AND fldProjectID = " & Rdr("fldProjectID")
            DeleteSQL = "DELETE FROM tblInvoiceProjectDescriptions WHERE fldInvoiceProjectDescriptionID = " & Rdr("fldInvoiceProjectDescriptionID")
            PreList.Add(New KeyValuePair(Of String, String)(CheckSQL, DeleteSQL))
        End While
        Rdr.Close()
        For Each tmpKVP As KeyValuePair(Of String, String) In PreList
            Cmd = New SqlClient.SqlCommand(tmpKVP.Key, Cnx)
            Dim cntr As Integer
            cntr = CInt(Cmd.ExecuteScalar)
            ' Only rows whose project counts no cards are deleted; the rest stay for the builder
            ' to skip.
            If cntr = 0 Then
                Cmd = New SqlClient.SqlCommand(tmpKVP.Value, Cnx)
                Cmd.ExecuteNonQuery()
            End If
        Next
        Cnx.Close()
        Cmd.Dispose()
        Cnx.Dispose()
    End Sub
    ''' <summary>
    ''' Deletes staff rows for employees who have no remaining card on the invoice.
    ''' </summary>
    Private Sub RemoveCurrentStaffAssociations()
        Dim Cnx As New SqlClient.SqlConnection(GetSQLConnectionString), Cmd As SqlClient.SqlCommand, Rdr As SqlClient.SqlDataReader
        Dim strPreResults As String = "SELECT fldInvoiceStaffDescriptionID, fldInvoiceID, fldStaffID, fldStaffDescription FROM tblInvoiceStaffDescriptions WHERE fldInvoiceID = " & InvoiceID
        Cmd = New SqlClient.SqlCommand(strPreResults, Cnx)
        Cnx.Open()
        Rdr = Cmd.ExecuteReader
        Dim PreList As New List(Of KeyValuePair(Of String, String))
        While Rdr.Read
            Dim CheckSQL As Object, DeleteSQL As Object
            CheckSQL = "SELECT COUNT(fldTimeCardEmployeeID) FROM tblTimeCard WHERE fldTimeCardInvoiceID = " & InvoiceID & " " & _
            "AND fldTimeCardEmployeeID = " & Rdr("fldStaffID")
            DeleteSQL = "DELETE FROM tblInvoiceStaffDescriptions WHERE fldInvoiceStaffDescriptionID = " & Rdr("fldInvoiceStaffDescriptionID")
            PreList.Add(New KeyValuePair(Of String, String)(CheckSQL, DeleteSQL))
        End While
        Rdr.Close()
        For Each tmpKVP As KeyValuePair(Of String, String) In PreList
            Cmd = New SqlClient.SqlCommand(tmpKVP.Key, Cnx)
            Dim cntr As Integer
            cntr = CInt(Cmd.ExecuteScalar)
            ' A count of 0 means none of the invoice's cards belongs to that employee any longer.
            If cntr = 0 Then
                Cmd = New SqlClient.SqlCommand(tmpKVP.Value, Cnx)
                Cmd.ExecuteNonQuery()
            End If
        Next
        Cnx.Close()
        Cmd.Dispose()
        Cnx.Dispose()
    End Sub
    ''' <summary>
    ''' Deletes department rows for departments no longer reached through any work code on the
    ''' invoice's cards.
    ''' </summary>
    Private Sub RemoveCurrentDepartmentAssociations()
        Dim Cnx As New SqlClient.SqlConnection(GetSQLConnectionString), Cmd As SqlClient.SqlCommand, Rdr As SqlClient.SqlDataReader
        Dim strPreResults As String = "SELECT fldInvoiceDepartmentDescriptionID, fldInvoiceID, fldDepartmentID, fldDepartmentDescription FROM tblInvoiceDepartmentDescriptions WHERE fldInvoiceID = " & InvoiceID
        Cmd = New SqlClient.SqlCommand(strPreResults, Cnx)
        Cnx.Open()
        Rdr = Cmd.ExecuteReader
        Dim PreList As New List(Of KeyValuePair(Of String, String))
        While Rdr.Read
            Dim CheckSQL As Object, DeleteSQL As Object
            CheckSQL = "SELECT COUNT(qryWorkCodeDepartments.fldWorkCodeID) FROM tblTimeCard INNER JOIN (SELECT valTblWorkCodes.fldWorkCodeID, " & _
            "CASE IsNull(qryWorkCodeDeptRelationships.fldWorkCodeID, 0) WHEN 0 THEN 0 ELSE qryWorkCodeDeptRelationships.fldWorkCodeDeptID END AS fldWorkCodeDeptID " & _
            "FROM valTblWorkCodes LEFT JOIN (SELECT tblWorkCodeDeptRelationships.fldWorkCodeID, tblWorkCodeDeptRelationships.fldWorkCodeDeptID, valTblWorkCodeDepts.fldWCDeptDesc " & _
            "FROM valTblWorkCodeDepts INNER JOIN tblWorkCodeDeptRelationships ON valTblWorkCodeDepts.fldWCDeptID = tblWorkCodeDeptRelationships.fldWorkCodeDeptID ) AS " & _
            "qryWorkCodeDeptRelationships ON valTblWorkCodes.fldWorkCodeID = qryWorkCodeDeptRelationships.fldWorkCodeID) AS qryWorkCodeDepartments ON tblTimeCard.fldTimeCardWorkCodeID = " & _
            "qryWorkCodeDepartments.fldWorkCodeID WHERE tblTimeCard.fldTimeCardInvoiceID = " & InvoiceID & " AND fldDepartmentID = " & Rdr("fldDepartmentID")
            DeleteSQL = "DELETE FROM tblInvoiceDepartmentDescriptions WHERE fldInvoiceDepartmentDescriptionID = " & Rdr("fldInvoiceDepartmentDescriptionID")
            PreList.Add(New KeyValuePair(Of String, String)(CheckSQL, DeleteSQL))
        End While
        Rdr.Close()
        For Each tmpKVP As KeyValuePair(Of String, String) In PreList
            Cmd = New SqlClient.SqlCommand(tmpKVP.Key, Cnx)
            Dim cntr As Integer
            cntr = CInt(Cmd.ExecuteScalar)
            ' The row is deleted only when the count for its department is 0.
            If cntr = 0 Then
                Cmd = New SqlClient.SqlCommand(tmpKVP.Value, Cnx)
                Cmd.ExecuteNonQuery()
            End If
        Next
        Cnx.Close()
        Cmd.Dispose()
        Cnx.Dispose()
    End Sub
    ''' <summary>
    ''' Deletes group rows that no work code on the invoice's cards reaches any longer; unlike
    ''' BuildGroupDescriptions, the check refers to qryWorkCodeGroups as a database object instead
    ''' of an inline subquery.
    ''' </summary>
    Private Sub RemoveCurrentGroupAssociations()
        Dim Cnx As New SqlClient.SqlConnection(GetSQLConnectionString), Cmd As SqlClient.SqlCommand, Rdr As SqlClient.SqlDataReader
        Dim strPreResults As String = "SELECT fldInvoiceGroupDescriptionID, fldInvoiceID, fldGroupID, fldGroupDescription FROM tblInvoiceGroupDescriptions WHERE fldInvoiceID = " & InvoiceID
        Cmd = New SqlClient.SqlCommand(strPreResults, Cnx)
        Cnx.Open()
        Rdr = Cmd.ExecuteReader
        Dim PreList As New List(Of KeyValuePair(Of String, String))
        While Rdr.Read
            Dim CheckSQL As Object, DeleteSQL As Object
            CheckSQL = "SELECT COUNT(qryWorkCodeGroups.fldWorkCodeID) FROM tblTimeCard INNER JOIN qryWorkCodeGroups ON tblTimeCard.fldTimeCardWorkCodeID = qryWorkCodeGroups.fldWorkCodeID " & _
            "WHERE tblTimeCard.fldTimeCardInvoiceID = " & InvoiceID & " " & _
            "AND fldGroupID = " & Rdr("fldGroupID")
            DeleteSQL = "DELETE FROM tblInvoiceGroupDescriptions WHERE fldInvoiceGroupDescriptionID = " & Rdr("fldInvoiceGroupDescriptionID")
            PreList.Add(New KeyValuePair(Of String, String)(CheckSQL, DeleteSQL))
        End While
        Rdr.Close()
        For Each tmpKVP As KeyValuePair(Of String, String) In PreList
            Cmd = New SqlClient.SqlCommand(tmpKVP.Key, Cnx)
            Dim cntr As Integer
            cntr = CInt(Cmd.ExecuteScalar)
            ' The row is deleted only when the count for its group is 0.
            If cntr = 0 Then
                Cmd = New SqlClient.SqlCommand(tmpKVP.Value, Cnx)
                Cmd.ExecuteNonQuery()
            End If
        Next
        Cnx.Close()
        Cmd.Dispose()
        Cnx.Dispose()
    End Sub
#End Region
#Region " IDisposable Support "
    ''' <summary>
    ''' Set by the first Dispose so later calls do nothing more.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Only the row reference is released; the line-item lists and managers are left as
            ' they are.
            Me.InvoiceTable = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs the shared cleanup with disposing True and tells the garbage collector not to call
        ' a finalizer for this object.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
