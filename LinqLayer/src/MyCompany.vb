''' <summary>
''' The settings of one company of the firm. CompanyID 0 (or an ID with no row) gives the first
''' company record.
''' </summary>
Public Class MyCompany
    Implements IDisposable

    ''' <summary>
    ''' Each instance opens its own context, which the constructor uses to find the row and which
    ''' stays open until Dispose, so the row read from it stays tracked by it.
    ''' </summary>
    Private db As New OfficeToolsDataContext(GetSQLConnectionString)
    ''' <summary>
    ''' Set once in the constructor and never replaced, so MyCompany1 returns the same wrapper on
    ''' every call.
    ''' </summary>
    Private _MyCompany1 As MyCompanyInfo

    ''' <summary>
    ''' Asks for ID 0, which the lookup below turns into the lowest-ID company unless a row with ID
    ''' 0 exists.
    ''' </summary>
    Public Sub New()
        Me.New(0)
    End Sub

    Public Sub New(ByVal CompanyID As Integer)
        ' An exact match on the requested ID is tried first.
        Dim row = db.tblMyCompanyInfos.FirstOrDefault(Function(x) x.fldCompanyID = CompanyID)
        ' With no exact match, the row with the smallest fldCompanyID is taken; asking for 5 when
        ' rows 3 and 7 exist gives row 3.
        If row Is Nothing Then row = db.tblMyCompanyInfos.OrderBy(Function(x) x.fldCompanyID).FirstOrDefault()
        ' An empty table gives a new row that is never added to the context, so MyCompany1 is
        ' never Nothing and its properties read from that blank row.
        If row Is Nothing Then row = New tblMyCompanyInfo
        ' The wrapper holds the found row itself, so its setters change the entity this instance's
        ' context loaded.
        _MyCompany1 = New MyCompanyInfo(row)
    End Sub

    ''' <summary>The company record.</summary>
    Public ReadOnly Property MyCompany1() As MyCompanyInfo
        Get
            ' Its setters only change the row in memory, since this class calls no SubmitChanges.
            Return _MyCompany1
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only the context is disposed; the MyCompanyInfo handed out keeps its row and stays
        ' readable, and it has a Dispose of its own.
        db.Dispose()
    End Sub
End Class

''' <summary> The company record (tblMyCompanyInfo): name and address, pay periods, e-mail settings, invoice defaults and the captions of the client-service fields. </summary>
Public Class MyCompanyInfo
    Implements IDisposable

    ''' <summary>
    ''' A fresh row that belongs to no context, for use without a database lookup.
    ''' </summary>
    Public Sub New()
        CompanyTable = New tblMyCompanyInfo
    End Sub

    ''' <summary>
    ''' Keeps the given row rather than a copy, so every wrapper on one row sees the others' writes.
    ''' </summary>
    Public Sub New(ByVal Row As tblMyCompanyInfo)
        CompanyTable = Row
    End Sub

    Private _CompanyTable As tblMyCompanyInfo
    ''' <summary>
    ''' Every property reads and writes through this at the time of the call, so assigning a
    ''' different row switches all of them at once.
    ''' </summary>
    Public Property CompanyTable() As tblMyCompanyInfo
        Get
            Return _CompanyTable
        End Get
        Set(ByVal value As tblMyCompanyInfo)
            _CompanyTable = value
        End Set
    End Property

    Public ReadOnly Property CompanyID() As Integer
        Get
            ' Read-only here: the ID comes from the row and this class offers no way to change it.
            Return nz(CompanyTable.fldCompanyID, 0)
        End Get
    End Property

    ''' <summary>
    ''' The string properties from here on share one shape: the getter passes the column and "" to
    ''' nz, and the setter stores the value unchanged, Nothing included.
    ''' </summary>
    Public Property CompanyName() As String
        Get
            Return nz(CompanyTable.fldCompanyName, "")
        End Get
        Set(ByVal value As String)
            ' Writes go to the entity only; the database sees them only when its context submits.
            CompanyTable.fldCompanyName = value
        End Set
    End Property

    Public Property AddressLine1() As String
        Get
            Return nz(CompanyTable.fldAddressLine1, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldAddressLine1 = value
        End Set
    End Property

    Public Property AddressLine2() As String
        Get
            Return nz(CompanyTable.fldAddressLine2, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldAddressLine2 = value
        End Set
    End Property

    Public Property City() As String
        Get
            Return nz(CompanyTable.fldCity, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldCity = value
        End Set
    End Property

    ''' <summary>
    ''' State and Zip take any text, with no format checked here.
    ''' </summary>
    Public Property State() As String
        Get
            Return nz(CompanyTable.fldState, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldState = value
        End Set
    End Property

    Public Property Zip() As String
        Get
            Return nz(CompanyTable.fldZip, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldZip = value
        End Set
    End Property

    Public Property VoicePhone1() As String
        Get
            Return nz(CompanyTable.fldVoicePhone1, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldVoicePhone1 = value
        End Set
    End Property

    Public Property InvoiceBodyPageFooter() As String
        Get
            Return nz(CompanyTable.fldInvoiceBodyPageFooter, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldInvoiceBodyPageFooter = value
        End Set
    End Property

    ''' <summary>
    ''' A path held only as text; nothing here checks that the folder exists.
    ''' </summary>
    Public Property DocumentManageFoldersPath() As String
        Get
            Return nz(CompanyTable.fldDocumentManageFoldersPath, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldDocumentManageFoldersPath = value
        End Set
    End Property

    ''' <summary>
    ''' The SMTP settings below are plain stored values; this class does not connect, send mail or
    ''' check them.
    ''' </summary>
    Public Property EmailSMTPServer() As String
        Get
            Return nz(CompanyTable.fldEmailSMTPServer, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldEmailSMTPServer = value
        End Set
    End Property

    ''' <summary>
    ''' Account and password are separate columns; setting one leaves the other as it was.
    ''' </summary>
    Public Property EmailSMTPAccount() As String
        Get
            Return nz(CompanyTable.fldEmailSMTPAccount, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldEmailSMTPAccount = value
        End Set
    End Property

    ''' <summary>
    ''' Read and written exactly as the column holds it; this class applies no change to the value
    ''' either way.
    ''' </summary>
    Public Property EmailSMTPPassword() As String
        Get
            Return nz(CompanyTable.fldEmailSMTPPassword, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldEmailSMTPPassword = value
        End Set
    End Property

    Public Property EmailSMTPMailFrom() As String
        Get
            Return nz(CompanyTable.fldEmailSMTPMailFrom, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldEmailSMTPMailFrom = value
        End Set
    End Property

    ''' <summary>
    ''' The lowercase first letter makes no difference to callers, since Visual Basic names are not
    ''' case-sensitive; the same holds for invoiceDefaultZeroAmountDesc.
    ''' </summary>
    Public Property invoiceDefaultBalanceDueDesc() As String
        Get
            Return nz(CompanyTable.fldInvoiceDefaultBalanceDueDesc, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldInvoiceDefaultBalanceDueDesc = value
        End Set
    End Property

    ''' <summary>
    ''' This paragraph and InvoiceDefaultHeaderParagraph sit beside the InvoiceDefaultUseClosing and
    ''' InvoiceDefaultUseHeader flags further down, but nothing in this class links a text to its
    ''' flag.
    ''' </summary>
    Public Property InvoiceDefaultClosingParagraph() As String
        Get
            Return nz(CompanyTable.fldInvoiceDefaultClosingParagraph, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldInvoiceDefaultClosingParagraph = value
        End Set
    End Property

    Public Property InvoiceDefaultDiscountDesc() As String
        Get
            Return nz(CompanyTable.fldInvoiceDefaultDiscountDesc, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldInvoiceDefaultDiscountDesc = value
        End Set
    End Property

    Public Property InvoiceDefaultHeaderParagraph() As String
        Get
            Return nz(CompanyTable.fldInvoiceDefaultHeaderParagraph, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldInvoiceDefaultHeaderParagraph = value
        End Set
    End Property

    Public Property InvoiceDefaultPaymentDesc() As String
        Get
            Return nz(CompanyTable.fldInvoiceDefaultPaymentDesc, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldInvoiceDefaultPaymentDesc = value
        End Set
    End Property

    Public Property InvoiceDefaultPrevBalanceDesc() As String
        Get
            Return nz(CompanyTable.fldInvoiceDefaultPrevBalanceDesc, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldInvoiceDefaultPrevBalanceDesc = value
        End Set
    End Property

    Public Property InvoiceDefaultTotalLineDesc() As String
        Get
            Return nz(CompanyTable.fldInvoiceDefaultTotalLineDesc, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldInvoiceDefaultTotalLineDesc = value
        End Set
    End Property

    ''' <summary>
    ''' A column of its own, apart from InvoiceDefaultTotalLineDesc; setting one leaves the other as
    ''' it was.
    ''' </summary>
    Public Property InvoiceDefaultTotalLineDescExp() As String
        Get
            Return nz(CompanyTable.fldInvoiceDefaultTotalLineDescExp, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldInvoiceDefaultTotalLineDescExp = value
        End Set
    End Property

    Public Property invoiceDefaultZeroAmountDesc() As String
        Get
            Return nz(CompanyTable.fldInvoiceDefaultZeroAmountDesc, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldInvoiceDefaultZeroAmountDesc = value
        End Set
    End Property

    ''' <summary>
    ''' The caption properties from here to UD8Caption each map one text column, with no link
    ''' between them.
    ''' </summary>
    Public Property UDAccountingCaption() As String
        Get
            Return nz(CompanyTable.fldUDAccountingCaption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUDAccountingCaption = value
        End Set
    End Property

    Public Property UDEstimateCaption() As String
        Get
            Return nz(CompanyTable.fldUDEstimateCaption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUDEstimateCaption = value
        End Set
    End Property

    Public Property UDMarketingCaption() As String
        Get
            Return nz(CompanyTable.fldUDMarketingCaption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUDMarketingCaption = value
        End Set
    End Property

    Public Property UDOrganizerCaption() As String
        Get
            Return nz(CompanyTable.fldUDOrganizerCaption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUDOrganizerCaption = value
        End Set
    End Property

    Public Property UDPayrollCaption() As String
        Get
            Return nz(CompanyTable.fldUDPayrollCaption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUDPayrollCaption = value
        End Set
    End Property

    Public Property UDPersonalCaption() As String
        Get
            Return nz(CompanyTable.fldUDPersonalCaption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUDPersonalCaption = value
        End Set
    End Property

    Public Property UDSalesCaption() As String
        Get
            Return nz(CompanyTable.fldUDSalesCaption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUDSalesCaption = value
        End Set
    End Property

    Public Property UDTaxCaption() As String
        Get
            Return nz(CompanyTable.fldUDTaxCaption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUDTaxCaption = value
        End Set
    End Property

    ''' <summary>
    ''' UD1Caption to UD8Caption are eight separate columns with no indexed access, so each is read
    ''' and set by its own name.
    ''' </summary>
    Public Property UD1Caption() As String
        Get
            Return nz(CompanyTable.fldUD1Caption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUD1Caption = value
        End Set
    End Property

    Public Property UD2Caption() As String
        Get
            Return nz(CompanyTable.fldUD2Caption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUD2Caption = value
        End Set
    End Property

    Public Property UD3Caption() As String
        Get
            Return nz(CompanyTable.fldUD3Caption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUD3Caption = value
        End Set
    End Property

    Public Property UD4Caption() As String
        Get
            Return nz(CompanyTable.fldUD4Caption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUD4Caption = value
        End Set
    End Property

    Public Property UD5Caption() As String
        Get
            Return nz(CompanyTable.fldUD5Caption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUD5Caption = value
        End Set
    End Property

    Public Property UD6Caption() As String
        Get
            Return nz(CompanyTable.fldUD6Caption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUD6Caption = value
        End Set
    End Property

    Public Property UD7Caption() As String
        Get
            Return nz(CompanyTable.fldUD7Caption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUD7Caption = value
        End Set
    End Property

    Public Property UD8Caption() As String
        Get
            Return nz(CompanyTable.fldUD8Caption, "")
        End Get
        Set(ByVal value As String)
            CompanyTable.fldUD8Caption = value
        End Set
    End Property

    ''' <summary>
    ''' The Integer properties from here on pass the column and 0 to nz; their setters take any
    ''' integer with no range check, so what each number means rests with the code that reads it.
    ''' </summary>
    Public Property PayPeriodID() As Integer
        Get
            Return nz(CompanyTable.fldPayPeriodID, 0)
        End Get
        Set(ByVal value As Integer)
            CompanyTable.fldPayPeriodID = value
        End Set
    End Property

    ''' <summary>
    ''' Kept as a bare number; which day each value stands for is not decided in this class.
    ''' </summary>
    Public Property PeriodEndingWeekDay() As Integer
        Get
            Return nz(CompanyTable.fldPeriodEndingWeekDay, 0)
        End Get
        Set(ByVal value As Integer)
            CompanyTable.fldPeriodEndingWeekDay = value
        End Set
    End Property

    ''' <summary>
    ''' Period1stBegin and Period2ndBegin are independent columns; nothing here keeps one before the
    ''' other.
    ''' </summary>
    Public Property Period1stBegin() As Integer
        Get
            Return nz(CompanyTable.fldPeriod1stBegin, 0)
        End Get
        Set(ByVal value As Integer)
            CompanyTable.fldPeriod1stBegin = value
        End Set
    End Property

    Public Property Period2ndBegin() As Integer
        Get
            Return nz(CompanyTable.fldPeriod2ndBegin, 0)
        End Get
        Set(ByVal value As Integer)
            CompanyTable.fldPeriod2ndBegin = value
        End Set
    End Property

    Public Property EmailSendType() As Integer
        Get
            Return nz(CompanyTable.fldEmailSendType, 0)
        End Get
        Set(ByVal value As Integer)
            CompanyTable.fldEmailSendType = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as an integer beside the SMTP text settings above, with no mapping to names made
    ''' here.
    ''' </summary>
    Public Property EmailSMTPAuthenticationType() As Integer
        Get
            Return nz(CompanyTable.fldEmailSMTPAuthenticationType, 0)
        End Get
        Set(ByVal value As Integer)
            CompanyTable.fldEmailSMTPAuthenticationType = value
        End Set
    End Property

    Public Property InvoiceDefaultEmailFormat() As Integer
        Get
            Return nz(CompanyTable.fldInvoiceDefaultEmailFormat, 0)
        End Get
        Set(ByVal value As Integer)
            CompanyTable.fldInvoiceDefaultEmailFormat = value
        End Set
    End Property

    Public Property InvoiceDefaultLevelofDetail() As Integer
        Get
            Return nz(CompanyTable.fldInvoiceDefaultLevelofDetail, 0)
        End Get
        Set(ByVal value As Integer)
            CompanyTable.fldInvoiceDefaultLevelofDetail = value
        End Set
    End Property

    Public Property InvoiceDefaultType() As Integer
        Get
            Return nz(CompanyTable.fldInvoiceDefaultType, 0)
        End Get
        Set(ByVal value As Integer)
            CompanyTable.fldInvoiceDefaultType = value
        End Set
    End Property

    ''' <summary>
    ''' Separate from InvoiceDefaultType; both are stored side by side and neither setter touches
    ''' the other.
    ''' </summary>
    Public Property InvoiceDefaultTypeNew() As Integer
        Get
            Return nz(CompanyTable.fldInvoiceDefaultTypeNew, 0)
        End Get
        Set(ByVal value As Integer)
            CompanyTable.fldInvoiceDefaultTypeNew = value
        End Set
    End Property

    ''' <summary>
    ''' The Boolean properties from here on pass the column and False to nz, and each setter writes
    ''' its value straight to the row.
    ''' </summary>
    Public Property TimeCardClientsOnly() As Boolean
        Get
            Return nz(CompanyTable.fldTimeCardClientsOnly, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldTimeCardClientsOnly = value
        End Set
    End Property

    Public Property InvoiceDefaultIncludeExpense() As Boolean
        Get
            Return nz(CompanyTable.fldInvoiceDefaultIncludeExpense, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldInvoiceDefaultIncludeExpense = value
        End Set
    End Property

    Public Property InvoiceDefaultLongWorkCodes() As Boolean
        Get
            Return nz(CompanyTable.fldInvoiceDefaultLongWorkCodes, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldInvoiceDefaultLongWorkCodes = value
        End Set
    End Property

    Public Property InvoiceDefaultPrintAging() As Boolean
        Get
            Return nz(CompanyTable.fldInvoiceDefaultPrintAging, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldInvoiceDefaultPrintAging = value
        End Set
    End Property

    Public Property InvoiceDefaultPrintColumns() As Boolean
        Get
            Return nz(CompanyTable.fldInvoiceDefaultPrintColumns, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldInvoiceDefaultPrintColumns = value
        End Set
    End Property

    Public Property InvoiceDefaultPrintHours() As Boolean
        Get
            Return nz(CompanyTable.fldInvoiceDefaultPrintHours, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldInvoiceDefaultPrintHours = value
        End Set
    End Property

    ''' <summary>
    ''' One flag covers both the previous balance and the payment, as it maps a single column.
    ''' </summary>
    Public Property InvoiceDefaultPrintPrevBalancePayment() As Boolean
        Get
            Return nz(CompanyTable.fldInvoiceDefaultPrintPrevBalancePayment, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldInvoiceDefaultPrintPrevBalancePayment = value
        End Set
    End Property

    Public Property InvoiceDefaultPrintRates() As Boolean
        Get
            Return nz(CompanyTable.fldInvoiceDefaultPrintRates, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldInvoiceDefaultPrintRates = value
        End Set
    End Property

    Public Property InvoiceDefaultShowSubtotal() As Boolean
        Get
            Return nz(CompanyTable.fldInvoiceDefaultShowSubtotal, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldInvoiceDefaultShowSubtotal = value
        End Set
    End Property

    ''' <summary>
    ''' ToBeEmailed and ToBePrinted are independent flags; nothing here stops both from being True
    ''' at once.
    ''' </summary>
    Public Property InvoiceDefaultToBeEmailed() As Boolean
        Get
            Return nz(CompanyTable.fldInvoiceDefaultToBeEmailed, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldInvoiceDefaultToBeEmailed = value
        End Set
    End Property

    Public Property InvoiceDefaultToBePrinted() As Boolean
        Get
            Return nz(CompanyTable.fldInvoiceDefaultToBePrinted, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldInvoiceDefaultToBePrinted = value
        End Set
    End Property

    Public Property InvoiceDefaultUseClosing() As Boolean
        Get
            Return nz(CompanyTable.fldInvoiceDefaultUseClosing, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldInvoiceDefaultUseClosing = value
        End Set
    End Property

    Public Property InvoiceDefaultUseHeader() As Boolean
        Get
            Return nz(CompanyTable.fldInvoiceDefaultUseHeader, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldInvoiceDefaultUseHeader = value
        End Set
    End Property

    ''' <summary>
    ''' UseLetterHead and UseLetterheadGraphic map two columns that are set apart from each other.
    ''' </summary>
    Public Property InvoiceDefaultUseLetterHead() As Boolean
        Get
            Return nz(CompanyTable.fldInvoiceDefaultUseLetterHead, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldInvoiceDefaultUseLetterHead = value
        End Set
    End Property

    Public Property InvoiceDefaultUseLetterheadGraphic() As Boolean
        Get
            Return nz(CompanyTable.fldInvoiceDefaultUseLetterheadGraphic, False)
        End Get
        Set(ByVal value As Boolean)
            CompanyTable.fldInvoiceDefaultUseLetterheadGraphic = value
        End Set
    End Property

    ''' <summary>
    ''' The getter pairs the column with NullDate, while the setter stores whatever date it
    ''' receives, NullDate included.
    ''' </summary>
    Public Property PayRollEndDate() As Date
        Get
            Return nz(CompanyTable.fldPayRollEndDate, NullDate)
        End Get
        Set(ByVal value As Date)
            CompanyTable.fldPayRollEndDate = value
        End Set
    End Property


    ''' <summary>
    ''' Dropping the row makes every later property call dereference Nothing and throw
    ''' NullReferenceException, so an instance must not be used after Dispose; this class holds no
    ''' context to release.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _CompanyTable = Nothing
    End Sub
End Class
