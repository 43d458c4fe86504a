' Loads invoice layout and delivery flags from SQL Server into one mutable object. The flags come
' from one of three sources: a saved invoice row, a contact's default row, or the default row of
' the current employee's company. Callers create an instance and call a loader, which overwrites
' the properties in place, so the object holds whatever the last loader wrote. The invoice and
' contact loaders call the company loader when their query returns no rows. The company loader
' sets fixed values in code when it finds nothing. Option Strict is on, which is why every value
' read from the reader is converted explicitly with CBool, CInt or CType.
Option Explicit On
Option Strict On
Imports System.Data.SqlClient

''' <summary>
''' Plain settings holder whose properties only read and write their backing fields, with no checks,
''' so any combination of flags can be set by a caller or a loader.
''' </summary>
Public Class InvoiceSettings
    ''' <summary>
    ''' Every Boolean field starts False when an instance is created, so before any loader runs all
    ''' flags read False and only the email format differs from its type's default.
    ''' </summary>
    Private _PrintOnLetterhead As Boolean
    Private _UseLetterheadGraphic As Boolean
    Private _PrintInvoiceNumber As Boolean

    ''' <summary>
    ''' Expense flags are independent Booleans, and nothing here keeps them consistent with each
    ''' other, for example PrintExpenses True while IncludeExpenses is False.
    ''' </summary>
    Private _IncludeExpenses As Boolean
    Private _PrintExpenses As Boolean
    Private _IncludeExpenseNotes As Boolean
    Private _InlineExpenses As Boolean

    Private _PrintAging As Boolean

    Private _PrintHours As Boolean
    Private _PrintRates As Boolean
    Private _PrintAmounts As Boolean
    Private _PrintWorkCodes As Boolean
    Private _PrintTimeCardNotes As Boolean
    Private _UseColumns As Boolean
    Private _UseLongWorkCodeDescriptions As Boolean

    Private _PrintSubtotals As Boolean
    Private _PrintPreviousBalanceCurrentPayments As Boolean
    Private _ToBePrinted As Boolean
    Private _ToBeEmailed As Boolean
    ''' <summary>
    ''' Starts as PDF rather than the enum's first member, so an unloaded instance reports PDF.
    ''' </summary>
    Private _ToBeEmailedAs As InvoiceFileType = InvoiceFileType.PDF
    Private _HideTimeCardsWith0Hours As Boolean

    Private _IncludeHeading As Boolean
    Private _IncludeClosing As Boolean

    ''' <summary>
    ''' Members take the values 0, 1 and 2 in declaration order, and the loaders cast stored
    ''' integers straight to this type. Reordering or inserting members changes how existing
    ''' database values are read: a stored 1 means PDF only while PDF stays second.
    ''' </summary>
    Public Enum InvoiceFileType
        PNG
        PDF
        DOC
    End Enum

    Public Property PrintOnLetterhead() As Boolean
        Get
            Return _PrintOnLetterhead
        End Get
        Set(ByVal value As Boolean)
            _PrintOnLetterhead = value
        End Set
    End Property

    Public Property UseLetterheadGraphic() As Boolean
        Get
            Return _UseLetterheadGraphic
        End Get
        Set(ByVal value As Boolean)
            _UseLetterheadGraphic = value
        End Set
    End Property

    Public Property PrintInvoiceNumber() As Boolean
        Get
            Return _PrintInvoiceNumber
        End Get
        Set(ByVal value As Boolean)
            _PrintInvoiceNumber = value
        End Set
    End Property

    Public Property IncludeExpenses() As Boolean
        Get
            Return _IncludeExpenses
        End Get
        Set(ByVal value As Boolean)
            _IncludeExpenses = value
        End Set
    End Property

    Public Property PrintExpenses() As Boolean
        Get
            Return _PrintExpenses
        End Get
        Set(ByVal value As Boolean)
            _PrintExpenses = value
        End Set
    End Property

    Public Property IncludeExpenseNotes() As Boolean
        Get
            Return _IncludeExpenseNotes
        End Get
        Set(ByVal value As Boolean)
            _IncludeExpenseNotes = value
        End Set
    End Property

    Public Property InlineExpenses() As Boolean
        Get
            Return _InlineExpenses
        End Get
        Set(ByVal value As Boolean)
            _InlineExpenses = value
        End Set
    End Property

    Public Property PrintAging() As Boolean
        Get
            Return _PrintAging
        End Get
        Set(ByVal value As Boolean)
            _PrintAging = value
        End Set
    End Property

    Public Property PrintHours() As Boolean
        Get
            Return _PrintHours
        End Get
        Set(ByVal value As Boolean)
            _PrintHours = value
        End Set
    End Property

    Public Property PrintRates() As Boolean
        Get
            Return _PrintRates
        End Get
        Set(ByVal value As Boolean)
            _PrintRates = value
        End Set
    End Property

    Public Property PrintAmounts() As Boolean
        Get
            Return _PrintAmounts
        End Get
        Set(ByVal value As Boolean)
            _PrintAmounts = value
        End Set
    End Property

    Public Property PrintWorkCodes() As Boolean
        Get
            Return _PrintWorkCodes
        End Get
        Set(ByVal value As Boolean)
            _PrintWorkCodes = value
        End Set
    End Property

    Public Property PrintTimeCardNotes() As Boolean
        Get
            Return _PrintTimeCardNotes
        End Get
        Set(ByVal value As Boolean)
            _PrintTimeCardNotes = value
        End Set
    End Property

    Public Property UseColumns() As Boolean
        Get
            Return _UseColumns
        End Get
        Set(ByVal value As Boolean)
            _UseColumns = value
        End Set
    End Property

    Public Property UseLongWorkCodeDescriptions() As Boolean
        Get
            Return _UseLongWorkCodeDescriptions
        End Get
        Set(ByVal value As Boolean)
            _UseLongWorkCodeDescriptions = value
        End Set
    End Property

    Public Property PrintSubtotals() As Boolean
        Get
            Return _PrintSubtotals
        End Get
        Set(ByVal value As Boolean)
            _PrintSubtotals = value
        End Set
    End Property

    Public Property PrintPreviousBalanceCurrentPayments() As Boolean
        Get
            Return _PrintPreviousBalanceCurrentPayments
        End Get
        Set(ByVal value As Boolean)
            _PrintPreviousBalanceCurrentPayments = value
        End Set
    End Property

    Public Property ToBePrinted() As Boolean
        Get
            Return _ToBePrinted
        End Get
        Set(ByVal value As Boolean)
            _ToBePrinted = value
        End Set
    End Property

    Public Property ToBeEmailed() As Boolean
        Get
            Return _ToBeEmailed
        End Get
        Set(ByVal value As Boolean)
            _ToBeEmailed = value
        End Set
    End Property

    Public Property ToBeEmailedAs() As InvoiceFileType
        Get
            Return _ToBeEmailedAs
        End Get
        Set(ByVal value As InvoiceFileType)
            _ToBeEmailedAs = value
        End Set
    End Property

    ''' <summary>
    ''' Property name is singular while its backing field is plural, and all three loaders set it
    ''' through this property name.
    ''' </summary>
    Public Property HideTimeCardWith0Hours() As Boolean
        Get
            Return _HideTimeCardsWith0Hours
        End Get
        Set(ByVal value As Boolean)
            _HideTimeCardsWith0Hours = value
        End Set
    End Property

    Public Property IncludeHeading() As Boolean
        Get
            Return _IncludeHeading
        End Get
        Set(ByVal value As Boolean)
            _IncludeHeading = value
        End Set
    End Property

    Public Property IncludeClosing() As Boolean
        Get
            Return _IncludeClosing
        End Get
        Set(ByVal value As Boolean)
            _IncludeClosing = value
        End Set
    End Property


    ''' <summary>
    ''' Fills every property from the contact's default columns in tblContacts, falling back to the
    ''' company defaults when no row matches ContactID. Exceptions are not caught here.
    ''' </summary>
    Public Sub GetDefaultSettingsForContact(ByVal ContactID As Integer)
        Dim sqlText As String
        ' Created before the Try so the Finally block can always reach it, even if building the
        ' command or opening the connection fails.
        Dim sqlConn As New SqlConnection(GetSQLConnectionString)
        Dim sqlSelect As SqlCommand
        ' Starts as Nothing so the Finally block can tell whether ExecuteReader ever returned a
        ' reader before it tries to close it.
        Dim sqlReader As SqlDataReader = Nothing
        sqlText = "SELECT fldInvoiceDefaultUseLetterHead, fldInvoiceUseLetterheadGraphic, fldPrintInvoiceNumber, " & _
                  "fldInvoiceDefaultIncludeExpense, fldInvoicePrintExpense, fldInvoiceDefaultIncludeExpenseNotes, fldInvoiceInlineExpenses, fldInvoiceDefaultPrintAging, " & _
                  "fldInvoiceDefaultPrintHours,  fldInvoiceDefaultPrintRates, fldInvoicePrintAmounts, fldInvoicePrintWorkCodes, " & _
                  "fldInvoicePrintTimeCardNotes, fldInvoiceDefaultPrintColumns, fldInvoiceDefaultLongWorkCodes, fldInvoiceDefaultShowSubtotal,  " & _
                  "fldInvoiceDefaultPrintPrevBalancePayment, fldInvoiceDefaultToBePrinted, fldInvoiceDefaultToBeEmailed, " & _
                  "fldInvoiceDefaultEmailFormat, fldInvoiceDefaultUseHeader, fldInvoiceDefaultUseClosing " & _
                  "FROM tblContacts WHERE fldContactID = @ContactID"

        sqlSelect = New SqlCommand(sqlText, sqlConn)
        Try
            ' ContactID is sent as a SQL parameter rather than concatenated into the query text,
            ' so the statement text never changes with the input.
            sqlSelect.Parameters.AddWithValue("@ContactID", ContactID)
            sqlConn.Open()
            sqlReader = sqlSelect.ExecuteReader
            ' HasRows separates "contact not found" from "contact found", and only the first case
            ' triggers the company fallback.
            If sqlReader.HasRows Then
                ' Each row read overwrites every property, so if the query ever returned several
                ' rows, the last one read would determine the final settings.
                While sqlReader.Read
                    ' Each column value is passed through nz with False as the second argument,
                    ' then converted with CBool. A numeric result converts to True when nonzero,
                    ' so a stored 1 yields True.
                    Me.PrintOnLetterhead = CBool(nz(sqlReader.Item("fldInvoiceDefaultUseLetterHead"), False))
                    Me.UseLetterheadGraphic = CBool(nz(sqlReader.Item("fldInvoiceUseLetterheadGraphic"), False))
                    Me.PrintInvoiceNumber = CBool(nz(sqlReader.Item("fldPrintInvoiceNumber"), False))
                    Me.IncludeExpenses = CBool(nz(sqlReader.Item("fldInvoiceDefaultIncludeExpense"), False))
                    Me.PrintExpenses = CBool(nz(sqlReader.Item("fldInvoicePrintExpense"), False))
                    Me.IncludeExpenseNotes = CBool(nz(sqlReader.Item("fldInvoiceDefaultIncludeExpenseNotes"), False))
                    Me.InlineExpenses = CBool(nz(sqlReader.Item("fldInvoiceInlineExpenses"), False))
                    Me.PrintAging = CBool(nz(sqlReader.Item("fldInvoiceDefaultPrintAging"), False))
                    Me.PrintHours = CBool(nz(sqlReader.Item("fldInvoiceDefaultPrintHours"), False))
                    Me.PrintRates = CBool(nz(sqlReader.Item("fldInvoiceDefaultPrintRates"), False))
                    Me.PrintAmounts = CBool(nz(sqlReader.Item("fldInvoicePrintAmounts"), False))
                    Me.PrintWorkCodes = CBool(nz(sqlReader.Item("fldInvoicePrintWorkCodes"), False))
                    Me.PrintTimeCardNotes = CBool(nz(sqlReader.Item("fldInvoicePrintTimeCardNotes"), False))
                    Me.UseColumns = CBool(nz(sqlReader.Item("fldInvoiceDefaultPrintColumns"), False))
                    Me.UseLongWorkCodeDescriptions = CBool(nz(sqlReader.Item("fldInvoiceDefaultLongWorkCodes"), False))
                    Me.PrintSubtotals = CBool(nz(sqlReader.Item("fldInvoiceDefaultShowSubtotal"), False))
                    Me.PrintPreviousBalanceCurrentPayments = CBool(nz(sqlReader.Item("fldInvoiceDefaultPrintPrevBalancePayment"), False))
                    Me.ToBePrinted = CBool(nz(sqlReader.Item("fldInvoiceDefaultToBePrinted"), False))
                    Me.ToBeEmailed = CBool(nz(sqlReader.Item("fldInvoiceDefaultToBeEmailed"), False))
                    ' Stored format is converted to Integer and then cast to the enum, so a stored
                    ' 2 becomes DOC. CType does not check that the number is a defined member, so
                    ' an unlisted value such as 7 is kept as an unnamed enum value.
                    Me.ToBeEmailedAs = CType(CInt(nz(sqlReader.Item("fldInvoiceDefaultEmailFormat"), False)), InvoiceFileType)
                    Me.IncludeHeading = CBool(nz(sqlReader.Item("fldInvoiceDefaultUseHeader"), False))
                    Me.IncludeClosing = CBool(nz(sqlReader.Item("fldInvoiceDefaultUseClosing"), False))
                    ' This query reads no zero-hour column, so the flag is always reset to False,
                    ' which replaces any value left by an earlier loader.
                    Me.HideTimeCardWith0Hours = False
                End While
            Else
                ' Get My Company Defaults
                GetMyCompanyDefaultSettings()
            End If
        Finally
            ' Runs on success and on failure. The reader is closed before its connection, and any
            ' exception from Open, ExecuteReader or a conversion still reaches the caller after
            ' cleanup. When the company fallback ran, its own connection has already been closed
            ' by this point.
            If sqlReader IsNot Nothing Then sqlReader.Close()
            sqlSelect.Dispose()
            sqlConn.Close()
            sqlConn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills every property from the company default tables for the current employee's company, and
    ''' sets fixed values in code when no row is found. The contact and invoice loaders also call it
    ''' as their fallback, while their own connection and reader are still open, so it opens a
    ''' second, separate connection.
    ''' </summary>
    Public Sub GetMyCompanyDefaultSettings()
        Dim sqlText As String
        Dim sqlConn As New SqlConnection(GetSQLConnectionString)
        Dim sqlSelect As SqlCommand
        Dim sqlReader As SqlDataReader = Nothing
        ' Inner join means the company must have matching rows in both tables. A company present
        ' only in tblMyCompanyInfo returns no rows and therefore gets the fixed values below, not
        ' its stored ones. Only the expense-notes flag comes from the second table.
        sqlText = "SELECT mc1.fldInvoiceDefaultUseLetterHead, mc1.fldInvoiceUseLetterheadGraphic, mc1.fldPrintInvoiceNumber, " & _
                  "mc1.fldInvoiceDefaultIncludeExpense, mc2.fldInvoiceDefaultIncludeExpenseNotes, mc1.fldInvoiceInlineExpenses, mc1.fldInvoiceDefaultPrintAging, " & _
                  "mc1.fldInvoiceDefaultPrintHours, mc1.fldInvoiceDefaultPrintRates, mc1.fldInvoicePrintAmounts, mc1.fldInvoicePrintWorkCodes, " & _
                  "mc1.fldInvoicePrintTimeCardNotes, mc1.fldInvoiceDefaultPrintColumns, mc1.fldInvoiceDefaultLongWorkCodes, mc1.fldInvoiceDefaultShowSubtotal, " & _
                  "mc1.fldInvoiceDefaultToBeEmailed, mc1.fldInvoiceDefaultEmailFormat, mc1.fldInvoiceDefaultUseHeader, mc1.fldInvoiceDefaultUseClosing, " & _
                  "mc1.fldInvoiceDefaultPrintPrevBalancePayment " & _
                  "FROM tblMyCompanyInfo mc1 INNER JOIN tblMyCompanyInfo2 mc2 ON mc1.fldCompanyID = mc2.fldCompanyID " & _
                  "WHERE mc1.fldCompanyID = @CompanyID"
        sqlSelect = New SqlCommand(sqlText, sqlConn)
        Try
            ' Company key is whatever GetEmployeeCompanyID returns for the result of
            ' GetEmployeeID. It is not passed in by the caller, so the result depends on the
            ' current employee context rather than on any argument.
            sqlSelect.Parameters.AddWithValue("@CompanyID", GetEmployeeCompanyID(GetEmployeeID))
            sqlConn.Open()
            sqlReader = sqlSelect.ExecuteReader
            ' Same read pattern as the contact loader: each row overwrites all properties in
            ' place. Having no rows selects the fixed-value branch instead of another database
            ' call.
            If sqlReader.HasRows Then
                While sqlReader.Read
                    Me.PrintOnLetterhead = CBool(nz(sqlReader.Item("fldInvoiceDefaultUseLetterHead"), False))
                    Me.UseLetterheadGraphic = CBool(nz(sqlReader.Item("fldInvoiceUseLetterheadGraphic"), False))
                    Me.PrintInvoiceNumber = CBool(nz(sqlReader.Item("fldPrintInvoiceNumber"), False))
                    Me.IncludeExpenses = CBool(nz(sqlReader.Item("fldInvoiceDefaultIncludeExpense"), False))
                    Me.PrintExpenses = CBool(nz(sqlReader.Item("fldInvoiceDefaultIncludeExpense"), False))
                    Me.IncludeExpenseNotes = CBool(nz(sqlReader.Item("fldInvoiceDefaultIncludeExpenseNotes"), False))
                    Me.InlineExpenses = CBool(nz(sqlReader.Item("fldInvoiceInlineExpenses"), False))
                    Me.PrintAging = CBool(nz(sqlReader.Item("fldInvoiceDefaultPrintAging"), False))
                    Me.PrintHours = CBool(nz(sqlReader.Item("fldInvoiceDefaultPrintHours"), False))
                    Me.PrintRates = CBool(nz(sqlReader.Item("fldInvoiceDefaultPrintRates"), False))
                    Me.PrintAmounts = CBool(nz(sqlReader.Item("fldInvoicePrintAmounts"), False))
                    Me.PrintWorkCodes = CBool(nz(sqlReader.Item("fldInvoicePrintWorkCodes"), False))
                    Me.PrintTimeCardNotes = CBool(nz(sqlReader.Item("fldInvoicePrintTimeCardNotes"), False))
                    Me.UseColumns = CBool(nz(sqlReader.Item("fldInvoiceDefaultPrintColumns"), False))
                    Me.UseLongWorkCodeDescriptions = CBool(nz(sqlReader.Item("fldInvoiceDefaultLongWorkCodes"), False))
                    Me.PrintSubtotals = CBool(nz(sqlReader.Item("fldInvoiceDefaultShowSubtotal"), False))
                    Me.PrintPreviousBalanceCurrentPayments = CBool(nz(sqlReader.Item("fldInvoiceDefaultPrintPrevBalancePayment"), False))
                    Me.ToBeEmailed = CBool(nz(sqlReader.Item("fldInvoiceDefaultToBeEmailed"), False))
                    ' Cast the same way as in the contact loader: a stored 0 becomes PNG, and
                    ' out-of-range numbers are not rejected.
                    Me.ToBeEmailedAs = CType(CInt(nz(sqlReader.Item("fldInvoiceDefaultEmailFormat"), False)), InvoiceFileType)
                    ' This query selects no to-be-printed column, so a found company row always
                    ' turns printing on.
                    Me.ToBePrinted = True
                    Me.IncludeHeading = CBool(nz(sqlReader.Item("fldInvoiceDefaultUseHeader"), False))
                    Me.IncludeClosing = CBool(nz(sqlReader.Item("fldInvoiceDefaultUseClosing"), False))
                    ' No zero-hour column is read from the company tables, so hiding is always off
                    ' after this loader.
                    Me.HideTimeCardWith0Hours = False
                End While
            Else
                ' Use hard defaults
                Me.PrintOnLetterhead = True
                ' Assignments below cover most properties. PrintPreviousBalanceCurrentPayments and
                ' ToBePrinted are not assigned in this branch, so they keep the values they held
                ' before the call. Those are either the field defaults or whatever an earlier
                ' loader set.
                Me.UseLetterheadGraphic = True
                Me.PrintInvoiceNumber = True
                Me.IncludeExpenses = True
                Me.PrintExpenses = True
                Me.IncludeExpenseNotes = True
                Me.InlineExpenses = True
                Me.PrintAging = True
                Me.PrintHours = True
                Me.PrintRates = True
                Me.PrintAmounts = True
                Me.PrintWorkCodes = True
                Me.PrintTimeCardNotes = True
                Me.UseColumns = True
                Me.UseLongWorkCodeDescriptions = True
                Me.PrintSubtotals = True
                Me.ToBeEmailed = False
                ' Matches the field initializer, so an instance reports PDF whether or not this
                ' branch ran.
                Me.ToBeEmailedAs = InvoiceFileType.PDF
                Me.IncludeHeading = True
                Me.IncludeClosing = True
                Me.HideTimeCardWith0Hours = False
            End If
        Finally
            ' Same cleanup order as the other loaders: reader, then command, then connection.
            ' Because there is no Catch, a failure while reading the company row propagates out
            ' through any loader that called this one as a fallback.
            If sqlReader IsNot Nothing Then sqlReader.Close()
            sqlSelect.Dispose()
            sqlConn.Close()
            sqlConn.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Loads the settings saved on one invoice row in tblInvoice, falling back to the company
    ''' defaults when InvoiceID matches nothing. Unlike the other two loaders, this one reads the
    ''' zero-hour flag from the database instead of forcing it off.
    ''' </summary>
    Public Sub GetSettingsForInvoice(ByVal InvoiceID As Integer)
        Dim sqlText As String
        Dim sqlConn As New SqlConnection(GetSQLConnectionString)
        Dim sqlSelect As SqlCommand
        Dim sqlReader As SqlDataReader = Nothing
        ' Column names differ from those in tblContacts and the company tables for several of the
        ' same settings. Each property therefore maps to a different column name in each loader,
        ' and renaming a property or column means updating all three queries and their matching
        ' reader lines.
        sqlText = "SELECT fldInvoicePrintOnLetterhead, fldInvoiceUseLetterheadGraphic," & _
                  "fldInvoicePrintInvoiceNumber, fldInvoiceIncludeExpense, " & _
                  "fldInvoicePrintExpense, fldInvoiceIncludeExpenseNotes, fldInvoiceInlineExpenses, fldInvoicePrintAging, " & _
                  "fldInvoiceDefaultPrintHours,  fldInvoiceDefaultPrintRates, fldInvoicePrintAmounts, fldInvoicePrintWorkCodes, " & _
                  "fldInvoicePrintTimeCardNotes, fldInvoiceDefaultPrintColumns, fldInvoiceDefaultLongWorkCodes, fldInvoiceShowSubtotal,  " & _
                  "fldInvoicePrintPrevBalancePayment, fldInvoiceToBePrinted, fldInvoiceDefaultToBeEmailed, fldInvoiceDefaultEmailFormat, " & _
                  "fldInvoiceHideZeroTimeCards, fldInvoiceIncludeBillingHeading, fldInvoiceIncludeBillingClosing " & _
                  "FROM tblInvoice WHERE fldInvoiceID = @InvoiceID"

        sqlSelect = New SqlCommand(sqlText, sqlConn)
        Try
            sqlSelect.Parameters.AddWithValue("@InvoiceID", InvoiceID)

            sqlConn.Open()
            sqlReader = sqlSelect.ExecuteReader
            ' No matching invoice row means the company defaults, and through them possibly the
            ' fixed values, are applied instead. A caller cannot tell from the object which source
            ' was used.
            If sqlReader.HasRows Then
                While sqlReader.Read

                    Me.PrintOnLetterhead = CBool(nz(sqlReader.Item("fldInvoicePrintOnLetterhead"), False))
                    Me.UseLetterheadGraphic = CBool(nz(sqlReader.Item("fldInvoiceUseLetterheadGraphic"), False))
                    Me.PrintInvoiceNumber = CBool(nz(sqlReader.Item("fldInvoicePrintInvoiceNumber"), False))
                    Me.IncludeExpenses = CBool(nz(sqlReader.Item("fldInvoiceIncludeExpense"), False))
                    Me.PrintExpenses = CBool(nz(sqlReader.Item("fldInvoicePrintExpense"), False))
                    Me.IncludeExpenseNotes = CBool(nz(sqlReader.Item("fldInvoiceIncludeExpenseNotes"), False))
                    Me.InlineExpenses = CBool(nz(sqlReader.Item("fldInvoiceInlineExpenses"), False))
                    Me.PrintAging = CBool(nz(sqlReader.Item("fldInvoicePrintAging"), False))
                    Me.PrintHours = CBool(nz(sqlReader.Item("fldInvoiceDefaultPrintHours"), False))
                    Me.PrintRates = CBool(nz(sqlReader.Item("fldInvoiceDefaultPrintRates"), False))
                    Me.PrintAmounts = CBool(nz(sqlReader.Item("fldInvoicePrintAmounts"), False))
                    Me.PrintWorkCodes = CBool(nz(sqlReader.Item("fldInvoicePrintWorkCodes"), False))
                    Me.PrintTimeCardNotes = CBool(nz(sqlReader.Item("fldInvoicePrintTimeCardNotes"), False))
                    Me.UseColumns = CBool(nz(sqlReader.Item("fldInvoiceDefaultPrintColumns"), False))
                    Me.UseLongWorkCodeDescriptions = CBool(nz(sqlReader.Item("fldInvoiceDefaultLongWorkCodes"), False))
                    Me.PrintSubtotals = CBool(nz(sqlReader.Item("fldInvoiceShowSubtotal"), False))
                    Me.PrintPreviousBalanceCurrentPayments = CBool(nz(sqlReader.Item("fldInvoicePrintPrevBalancePayment"), False))
                    Me.ToBePrinted = CBool(nz(sqlReader.Item("fldInvoiceToBePrinted"), False))
                    Me.ToBeEmailed = CBool(nz(sqlReader.Item("fldInvoiceDefaultToBeEmailed"), False))
                    ' Here the value passed to nz is the PDF member rather than False, and the
                    ' result is cast to the enum the same way as elsewhere: a stored 0 gives PNG
                    ' and a stored 2 gives DOC.
                    Me.ToBeEmailedAs = CType(CInt(nz(sqlReader.Item("fldInvoiceDefaultEmailFormat"), InvoiceFileType.PDF)), InvoiceFileType)
                    ' Only loader whose zero-hour flag reflects stored data. The value is
                    ' converted with CBool, so a stored nonzero number hides zero-hour time cards.
                    Me.HideTimeCardWith0Hours = CBool(nz(sqlReader.Item("fldInvoiceHideZeroTimeCards"), False))
                    Me.IncludeHeading = CBool(nz(sqlReader.Item("fldInvoiceIncludeBillingHeading"), False))
                    Me.IncludeClosing = CBool(nz(sqlReader.Item("fldInvoiceIncludeBillingClosing"), False))
                End While
            Else
                ' If the invoice record is not found,
                ' apply my company's default settings.
                GetMyCompanyDefaultSettings()
            End If
        Finally
            ' Cleanup matches the other loaders. The command and connection are released even if
            ' the company fallback above threw, and the fallback has already closed its own
            ' connection before control returns here.
            If sqlReader IsNot Nothing Then sqlReader.Close()
            sqlSelect.Dispose()
            sqlConn.Close()
            sqlConn.Dispose()
        End Try
    End Sub

End Class
