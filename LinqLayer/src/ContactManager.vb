' Loads contact rows from tblContacts through one LINQ to SQL data context into a list of Contact
' wrappers, then edits, saves, deletes, searches and exports them. The constructors pick which
' rows to load: all, by current flag and company, or by one ID column. Save, Delete and
' DeleteAltContact queue inserts or deletes on the shared context and call SubmitChanges, which
' writes every change pending in that context. Requery runs on a background thread that uses the
' same context, so DeleteAltContact waits for it before submitting. ExportToCSV and
' CreateCSVRowHeader must append columns in the same order so that each value sits under its
' header.
Option Explicit On

Imports System.Threading
Imports System.IO
Imports System.Data.Linq

''' <summary>
''' The list holds the in-memory contacts only; List.Add, Remove and Clear never touch the database,
''' and rows change only where InsertOnSubmit, DeleteOnSubmit or SubmitChanges is called on db.
''' </summary>
Public Class ContactManager
    Inherits List(Of Contact)
    Implements IDisposable

    ''' <summary>
    ''' Every query, queued insert or delete and refresh in this class goes through this single
    ''' context, so a SubmitChanges call anywhere commits whatever any other method has queued.
    ''' </summary>
    Private db As New OfficeToolsDataContext(Utility.GetSQLConnectionString)
    ''' <summary>
    ''' Created but not started, so IsAlive is False until Requery starts a thread; that lets the
    ''' IsAlive checks in Requery and DeleteAltContact work before the first requery.
    ''' </summary>
    Private thread As New Thread(AddressOf OnRequeryMe)
    ''' <summary>
    ''' A value of -1 means no company filter; the second and third constructors set it, and the
    ''' default constructor leaves it at 0.
    ''' </summary>
    Private CompanyID As Integer

    ''' <summary>
    ''' Default constructor.  Fetches all contacts.
    ''' </summary>
    Public Sub New()
        ' Loads every contact, current or not, sorted by company name; the query runs against the
        ' database when the For Each enumerates it.
        Dim contacts = From contact In db.tblContacts Order By contact.fldCompanyName

        For Each t In contacts
            ' Each tblContact row is wrapped in a Contact, which the save, delete and refresh
            ' methods reach again through its ContactTable property.
            Dim oContact As New Contact(t)
            Me.Add(oContact)
        Next
    End Sub

    ''' <summary>
    ''' Overloaded constructor.  Fetches all current contacts by specific company.
    ''' </summary>
    ''' <param name="IsCurrent">Controls whether to send current records only, or all records.</param>
    ''' <param name="MyCompanyID">Integer ID for the company for which to load all contacts.</param>
    Public Sub New(ByVal IsCurrent As Boolean, ByVal MyCompanyID As Integer)
        CompanyID = MyCompanyID
        Dim contacts As IOrderedQueryable(Of tblContact)
        Dim oContact As Contact
        ' -1 loads matching contacts from every company; any other value also restricts
        ' fldCompanyID.
        If MyCompanyID = -1 Then
            contacts = From contact In db.tblContacts Where contact.fldCurrent = IsCurrent Order By contact.fldCompanyName

            For Each t In contacts
                oContact = New Contact(t)
                Me.Add(oContact)
            Next
        Else
            ' Both filters run in SQL. For example, IsCurrent False with MyCompanyID 5 loads only
            ' non-current contacts whose fldCompanyID is 5, ordered by company name.
            contacts = From contact In db.tblContacts Where (contact.fldCurrent = IsCurrent) And contact.fldCompanyID = Me.CompanyID Order By contact.fldCompanyName

            For Each t In contacts
                oContact = New Contact(t)
                Me.Add(oContact)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Loads a list of contacts based on a specific ID field
    ''' </summary>
    ''' <param name="ID">Integer ID that corresponds with the field to search.</param>
    ''' <param name="IDType"></param>
    ''' <param name="MyCompanyID">Integer representing the company ID if applicable, or -1 for all companies.</param>
    Public Sub New(ByVal ID As Integer, ByVal IDType As ID_Type, ByVal MyCompanyID As Integer)
        CompanyID = MyCompanyID
        Dim contacts As IQueryable(Of tblContact)
        ' Each branch filters on a different column for the same ID. Only the ContactID branch
        ' ignores fldCurrent; the other three load current contacts only. Unlike the other
        ' constructors, none of these queries is ordered.
        Select Case IDType
            Case ID_Type.ContactID
                contacts = From contact In db.tblContacts Where contact.fldContactID = ID
            Case ID_Type.AccountManagerID
                contacts = From contact In db.tblContacts Where contact.fldAssignedEmpID = ID And contact.fldCurrent = True
            Case ID_Type.BillingContactID
                contacts = From contact In db.tblContacts Where contact.fldBillingContactID = ID And contact.fldCurrent = True
            Case ID_Type.BillingManagerID
                contacts = From contact In db.tblContacts Where contact.fldBillingManagerID = ID And contact.fldCurrent = True
        End Select

        ' The company filter here runs in memory after the rows are fetched. For example, with
        ' AccountManagerID 7 and MyCompanyID 2, every current contact assigned to employee 7 is
        ' read, but only those with fldCompanyID 2 are added.
        For Each t In contacts
            If Me.CompanyID <> -1 Then
                If t.fldCompanyID = Me.CompanyID Then
                    Dim oContact As Contact
                    oContact = New Contact(t)
                    Me.Add(oContact)
                End If
            Else
                Dim oContact As Contact
                oContact = New Contact(t)
                Me.Add(oContact)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Default constructor used to create blank contact records as necessary.
    ''' </summary>
    ''' <param name="Empty">Required to tell this constructor apart from the others.  Send anything to it.</param>
    Public Sub New(ByVal Empty As Object)

    End Sub

    ''' <summary>
    ''' Chooses which column the third constructor compares with its ID argument; BillingContactID
    ''' maps to fldBillingContactID and BillingManagerID to fldBillingManagerID.
    ''' </summary>
    Public Enum ID_Type
        ContactID = 0
        BillingContactID = 1
        AccountManagerID = 2
        BillingManagerID = 3
    End Enum

    ''' <summary>
    ''' Used as a filter to retrieve individual contacts.
    ''' </summary>
    ''' <param name="ContactID">Integer ID of requested record.</param>
    ''' <returns></returns>
    Public Function GetContact(ContactID As Integer) As Contact
        With Me
            ' Searches only the loaded list, not the database, and returns the first match in list
            ' order.
            For Each c In .Where(Function(item) item.ContactID = ContactID)
                Return c
            Next
        End With

        ' When no loaded contact has that ID, a new blank Contact is returned without being added
        ' to the list, so later SaveAll calls do not see it.
        Dim oContact As New Contact
        Return oContact
    End Function

    ''' <summary>
    ''' Adds a contact record to the manager.
    ''' </summary>
    ''' <param name="ContactID">Integer ID of the record to add.</param>
    ''' <returns></returns>
    Public Function AddContact(ContactID As Integer) As Contact
        With Me
            ' Where is lazy: the Count below and the For Each loop each scan the list again.
            Dim c As IEnumerable(Of Contact) = .Where(Function(x) x.ContactID = ContactID)
            Dim retVal As Contact

            ' If the contact is already loaded, the loop leaves retVal on the last match, which is
            ' the only one unless duplicates were added.
            If c.Count > 0 Then
                For Each i In c
                    retVal = i
                Next
            Else
                ' Otherwise the row is read from the database and appended to the list. If no row
                ' has that ID, nothing is added and the function returns Nothing.
                Dim contacts = From contact In db.tblContacts Where contact.fldContactID = ContactID Order By contact.fldCompanyName

                For Each t In contacts
                    Dim oContact As New Contact(t)
                    retVal = oContact
                    Me.Add(oContact)
                Next
            End If

            Return retVal
        End With
    End Function

    ''' <summary>
    ''' Saves ALL changes in the ContactManager class to the database.
    ''' </summary>
    Public Sub SaveAll()
        ' Only contacts whose HasChanged is True are passed to Save. Because each Save calls
        ' SubmitChanges on the shared context, the first call can also write changes queued for
        ' other contacts.
        For Each c In Me.Where(Function(item) item.HasChanged = True)
            Save(c)
        Next
    End Sub

    ''' <summary>
    ''' Saves the current contact.
    ''' </summary>
    ''' <param name="c">Contact to save to the database.</param>
    Public Overloads Sub Save(c As Contact)

        ' This check runs before any folder or database work, so a contact with an empty company
        ' name leaves nothing queued.
        If c.CompanyName = "" Then
            Throw New Exception("Company Name must be provided")
        End If

        ' ContactID 0 marks a contact not yet in the database; the same test below decides between
        ' insert and update.
        If c.ContactID = 0 Then
            'Setting Print As Property to company name if it is blank
            If c.PrintAs = "" Then
                ' For example, a new contact with CompanyName "Acme" and an empty PrintAs is saved
                ' with PrintAs "Acme".
                c.PrintAs = c.CompanyName
            End If

            Dim autoAccountNumber As Boolean = Utility.AutoGenerateAccountNumber

            ''Checking global docmanagement setting
            If Utility.DocumentAutoCreateFolders = True Then
                ' When the global setting is on, the main document folder must already exist; only
                ' the company subfolder is created here.
                Dim strPath As String = Utility.GetMainDocManagementFolder()
                Dim directory As New IO.DirectoryInfo(strPath)
                If Not directory.Exists Then
                    ' Thrown before InsertOnSubmit, so the new contact is neither queued nor
                    ' written when the main folder is missing.
                    Throw New DirectoryNotFoundException(String.Format("'{0}' not found", strPath))
                End If
                Dim sFolderName As String = Utility.MakeStringPathFriendly(c.CompanyName)
                ' The subfolder name is the path-friendly form of the company name, joined to the
                ' main folder with a backslash.
                Dim NewPath As String = String.Format("{0}\{1}", strPath, sFolderName)
                directory = New IO.DirectoryInfo(NewPath)
                If Not directory.Exists Then
                    ' An existing folder is reused, so saving two new contacts with the same
                    ' company name creates the folder once.
                    Utility.CreateDirectory(directory.FullName)
                End If
            End If

        End If

        Try
            If c.ContactID = 0 Then
                ' Only queues the new row; the INSERT is sent at the SubmitChanges below.
                db.tblContacts.InsertOnSubmit(c.ContactTable)
                '***POSSIBLE INITIATE OF DOC MANAGEMENT AUTOCREATE SUBFOLDERS
                If CreateFolders(c.CompanyID) Then
                    Try
                        Utility.CreateDocManagementFolder(c)
                    Catch ex As Exception

                    End Try
                End If
            End If
            ' Commits every pending change in db, including edits to other loaded contacts and alt
            ' contacts queued by AddAltContact or DeleteAltContact.
            db.SubmitChanges()
        Catch exp As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Creates a new contact record.
    ''' </summary>
    ''' <returns></returns>
    Public Function CreateNew() As Contact
        ' Builds a contact with default settings and adds it to the list; nothing reaches the
        ' database until Save inserts it.
        Dim c As New Contact
        ' Each of the invoice "Source" properties below is set to the same value 1.
        c.InvoiceBalanceDueDescSource = 1
        c.InvoiceBillingAddressSource = 1
        c.InvoiceClosingSource = 1
        c.InvoiceDefaultEmailSource = 1
        c.InvoiceDefaultIncludeExpenseNotesSource = 1
        c.InvoiceDiscountDescSource = 1
        c.InvoiceHeaderSource = 1
        c.InvoiceIncludeExpenseSource = 1
        c.InvoiceInlineExpensesSource = 1
        c.InvoiceLongWorkCodesSource = 1
        c.InvoicePaymentDescSource = 1
        c.InvoicePrevBalanceDescSource = 1
        c.InvoicePrintAgingSource = 1
        c.InvoicePrintAmountsSource = 1
        c.InvoicePrintColumnsSource = 1
        c.InvoicePrintHoursSource = 1
        c.InvoicePrintInvoiceNumberSource = 1
        c.InvoicePrintPrevBalancePaymentSource = 1
        c.InvoicePrintRatesSource = 1
        c.InvoicePrintTimeCardNotesSource = 1
        c.InvoicePrintWorkCodesSource = 1
        c.InvoiceShowSubtotalSource = 1
        c.InvoiceToBePrintedSource = 1
        c.InvoiceTotalLineDescExpSource = 1
        c.InvoiceTotalLineDescSource = 1
        c.InvoiceTypeSource = 1
        c.InvoiceUseClosingSource = 1
        c.InvoiceUseHeaderSource = 1
        c.InvoiceUseLetterheadGraphicSource = 1
        c.InvoiceUseLetterheadSource = 1
        c.InvoiceZeroAmountDescSource = 1
        ' The new contact belongs to the company of the employee returned by
        ' Utility.GetEmployeeID.
        c.CompanyID = Utility.GetEmployeeCompanyID(Utility.GetEmployeeID)
        c.ContactTypeID = 1
        ' The default fiscal-year end comes from Utility.Default_FYEnding and is converted with
        ' CDate, so it must be in a form CDate accepts.
        c.FYEnding = CDate(Utility.Default_FYEnding)
        c.Current = True

        ' The returned instance is the one in the list, so edits the caller makes to it are seen
        ' by SaveAll and the exports.
        Me.Add(c)
        Return c
    End Function

    ''' <summary>
    ''' Creates a new alt contact.
    ''' </summary>
    ''' <param name="C">Contact to add the altcontact to.</param>
    ''' <returns></returns>
    Public Function AddAltContact(C As Contact) As AltContact
        ' The new alt contact is marked for insert, so the next Save of the contact stores it.
        Dim ac As New AltContact
        ' The alt contact is linked to its parent by copying the parent's ContactID at this
        ' moment.
        ac.ContactID = C.ContactID
        C.AltContacts.Add(ac)
        db.tblAltContacts.InsertOnSubmit(ac.AltContactTable)
        Return ac
    End Function

    ''' <summary>
    ''' Removes the specified altcontact from the contact.
    ''' </summary>
    ''' <param name="c">Contact to remove alt contact from.</param>
    ''' <param name="ac">AltContact object to be removed.</param>
    Public Sub DeleteAltContact(c As Contact, ac As AltContact)
        ' The alt contact is removed from the contact's in-memory collection first, and its row is
        ' then queued for deletion on the shared context.
        c.AltContacts.Remove(ac)
        db.tblAltContacts.DeleteOnSubmit(ac.AltContactTable)

        ' Waits until a running requery thread ends, because that thread also calls SubmitChanges
        ' on db and both would otherwise use the context at the same time.
        If thread.IsAlive Then
            Do
            Loop While thread.IsAlive
        End If

        ' Sends the queued delete together with any other change pending in db.
        db.SubmitChanges()
    End Sub

    ''' <summary>
    ''' Deletes a contact from the database.
    ''' </summary>
    ''' <param name="c">Contact to be deleted.</param>
    Public Sub Delete(c As Contact)
        ' A contact with rows in any of the seven related tables is never deleted; the user is
        ' offered hiding it instead.
        If ContactHasStuff(c) Then
            If MsgBox("This client has events logged in the database and cannot be deleted." & vbNewLine & _
                      "Would you like to hide this contact instead?", vbQuestion + vbYesNo, "Hide Contact?") _
                     = vbYes Then

                ' Hiding clears the current flag and saves it; the contact stays in this list, and
                ' answering No changes nothing.
                c.Current = False
                db.SubmitChanges()
            End If
        Else
            ' Alt contact rows for the contact are deleted and submitted before the contact row
            ' itself, so none of them is left pointing at a contact that no longer exists.
            Dim a = From x In db.tblAltContacts Where x.fldContactID = c.ContactID
            If a.Count > 0 Then
                For Each i In a
                    db.tblAltContacts.DeleteOnSubmit(i)
                Next
                db.SubmitChanges()
            End If
            ' A contact that was never saved has no row to delete, but it is still removed from
            ' the list below.
            If c.ContactID <> 0 Then
                db.tblContacts.DeleteOnSubmit(c.ContactTable)
                db.SubmitChanges()
            End If
            Me.Remove(c)

        End If

    End Sub

    ''' <summary>
    ''' Used to create a subset of contacts based on the passed in SearchString value.
    ''' </summary>
    ''' <param name="SearchString">String value to search for.</param>
    ''' <returns></returns>
    Public Function SearchCompanyName(SearchString As String) As List(Of Contact)
        Dim l As New List(Of Contact)
        ' Both sides are lowercased, so the match ignores case: "acme" finds "ACME Corp". An empty
        ' SearchString matches every loaded contact. The result is a new list holding the same
        ' Contact objects.
        For Each c In Me.Where(Function(item) item.CompanyName.ToLower.Contains(SearchString.ToLower))
            l.Add(c)
        Next

        Return l
    End Function

    ''' <summary>
    ''' Requeries the underlying data to re-populate the contacts in the manager.
    ''' </summary>
    Public Sub Requery()
        ' The flag is a local set to False, so the second branch runs and the thread executes
        ' OnRequeryContact.
        Dim allowthreading As Boolean = False
        If allowthreading = True Then
            ' A new thread starts only when the previous one has finished, so at most one requery
            ' from this field runs at a time.
            If thread.IsAlive = False Then
                thread = New Thread(AddressOf OnRequeryMe)
                thread.SetApartmentState(ApartmentState.MTA)
                ' As a background thread it does not keep the process alive when the application
                ' exits.
                thread.IsBackground = True
                thread.Start()
            End If
        Else
            If thread.IsAlive = False Then
                thread = New Thread(AddressOf OnRequeryContact)
                thread.SetApartmentState(ApartmentState.MTA)
                thread.IsBackground = True
                thread.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes pending changes, then reloads each loaded contact's entity from the database.
    ''' </summary>
    Private Sub OnRequeryMe()
        Try
            Dim sTime As DateTime = DateTime.Now
            ' Submitting first writes pending edits to the database so the overwrite below does
            ' not replace them with stored values.
            db.SubmitChanges()
            For Each c In Me
                ' OverwriteCurrentValues replaces the entity's in-memory values with the values
                ' now in the database.
                db.Refresh(RefreshMode.OverwriteCurrentValues, c.ContactTable)
            Next
            Dim eTime As DateTime = DateTime.Now
            Dim x As TimeSpan = eTime.Subtract(sTime)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Same order as OnRequeryMe, but each Contact refreshes itself through OnRefreshMe using the
    ''' shared context.
    ''' </summary>
    Private Sub OnRequeryContact()
        Try
            Dim sTime As DateTime = DateTime.Now
            db.SubmitChanges()
            For Each c In Me
                ' This runs on the background thread while the list can still be used from the
                ' caller's thread.
                c.OnRefreshMe(db)
            Next
            Dim eTime As DateTime = DateTime.Now
            Dim x As TimeSpan = eTime.Subtract(sTime)
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Checks to see if the contact record has any events associated with it.
    ''' </summary>
    ''' <param name="c">Contact record to check.</param>
    ''' <returns></returns>
    Private Function ContactHasStuff(c As Contact) As Boolean
        ' An unsaved contact (ContactID 0) cannot have related rows, so no query is sent.
        If c.ContactID = 0 Then
            Return False
        Else
            ' These are deferred queries; none runs until its Count is read in the If below.
            Dim timecards = From x In db.tblTimeCards _
                                 Where x.fldTimeCardContactID = c.ContactID
            Dim invoices = From x In db.tblInvoices _
                                 Where x.fldInvoiceContactID = c.ContactID
            Dim payments = From x In db.tblPayments _
                                 Where x.fldPaymentContactID = c.ContactID
            ' Documents are matched on fldDocumentCompanyID compared with the contact's ContactID,
            ' unlike the other tables, which use a contact ID column.
            Dim docs = From x In db.tblDocuments _
                                 Where x.fldDocumentCompanyID = c.ContactID
            Dim calls = From x In db.tblCalls _
                                 Where x.fldContactID = c.ContactID
            Dim todos = From x In db.tblToDos _
                                 Where x.fldToDoContactID = c.ContactID
            Dim schedule = From x In db.tblSchedules _
                                 Where x.fldScheduleContactID = c.ContactID
            ' VB's Or evaluates both operands, so all seven Count queries run even when the first
            ' finds a row.
            If timecards.Count > 0 _
            Or invoices.Count > 0 _
            Or payments.Count > 0 _
            Or docs.Count > 0 _
            Or calls.Count > 0 _
            Or todos.Count > 0 _
            Or schedule.Count > 0 Then

                Return True

            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Exports the contacts as CSV text.
    ''' </summary>
    ''' <param name="Fields">Specifies which fields to export.</param>
    Public Function ExportToCSV(Fields As ExportFields) As String
        Dim outputFile As String = String.Empty
        ' The header row is built from the same flags, so the header and every data row have the
        ' same number of columns.
        outputFile = CreateCSVRowHeader(Fields) & vbNewLine
        For Each c In Me
            ' An exception while building one contact's row drops that row only; the remaining
            ' contacts are still exported.
            Try
                Dim outputRow As String = String.Empty

                With Fields
                    ' Each selected field appends its value in double quotes followed by a comma,
                    ' and the order here must match CreateCSVRowHeader. Lookup fields such as the
                    ' account manager are exported as names from Utility, not as raw IDs.
                    If .AccountMgr Then outputRow &= String.Format("""{0}"",", Utility.GetStaffFullName(c.AssignedEmpID))
                    If .AccountNum Then outputRow &= String.Format("""{0}"",", c.AccountNumber)
                    If .Address1 Then outputRow &= String.Format("""{0}"",", c.AddressLine1)
                    If .Address2 Then outputRow &= String.Format("""{0}"",", c.AddressLine2)
                    If .Address3 Then outputRow &= String.Format("""{0}"",", c.AddressLine3)
                    ' The billing contact is exported as that contact's company name, found by
                    ' BillingContactID.
                    If .BillingContact Then outputRow &= String.Format("""{0}"",", Utility.GetCompanyName(c.BillingContactID))
                    If .BillingMgr Then outputRow &= String.Format("""{0}"",", Utility.GetStaffFullName(c.BillingManagerID))
                    If .City Then outputRow &= String.Format("""{0}"",", c.City)
                    If .ClientService1 Then outputRow &= String.Format("""{0}"",", c.AccountingLabel)
                    If .ClientService2 Then outputRow &= String.Format("""{0}"",", c.EstimateLabel)
                    If .ClientService3 Then outputRow &= String.Format("""{0}"",", c.MarketingLabel)
                    If .ClientService4 Then outputRow &= String.Format("""{0}"",", c.OrganizerLabel)
                    If .ClientService5 Then outputRow &= String.Format("""{0}"",", c.PayrollLabel)
                    If .ClientService6 Then outputRow &= String.Format("""{0}"",", c.PersonalLabel)
                    If .ClientService7 Then outputRow &= String.Format("""{0}"",", c.SalesTaxReturnLabel)
                    If .ClientService8 Then outputRow &= String.Format("""{0}"",", c.TaxLabel)
                    If .ClientService9 Then outputRow &= String.Format("""{0}"",", c.UD1Label)
                    If .ClientService10 Then outputRow &= String.Format("""{0}"",", c.UD2Label)
                    If .ClientService11 Then outputRow &= String.Format("""{0}"",", c.UD3Label)
                    If .ClientService12 Then outputRow &= String.Format("""{0}"",", c.UD4Label)
                    If .ClientService13 Then outputRow &= String.Format("""{0}"",", c.UD5Label)
                    If .ClientService14 Then outputRow &= String.Format("""{0}"",", c.UD6Label)
                    If .ClientService15 Then outputRow &= String.Format("""{0}"",", c.UD7Label)
                    If .ClientService16 Then outputRow &= String.Format("""{0}"",", c.UD8Label)
                    If .CompanyName Then outputRow &= String.Format("""{0}"",", c.CompanyName)
                    If .ContactType Then outputRow &= String.Format("""{0}"",", Utility.GetContactTypeDesc(c.ContactTypeID))
                    If .Custom1 Then outputRow &= String.Format("""{0}"",", c.Custom1)
                    If .Custom2 Then outputRow &= String.Format("""{0}"",", c.Custom2)
                    If .Custom3 Then outputRow &= String.Format("""{0}"",", c.Custom3)
                    If .Custom4 Then outputRow &= String.Format("""{0}"",", c.Custom4)
                    If .Custom5 Then outputRow &= String.Format("""{0}"",", c.Custom5)
                    If .EDDNum Then outputRow &= String.Format("""{0}"",", c.EDDNumber)
                    ' Only the text before the first '#' is exported; for example "x#y#" gives
                    ' "x". The web address below is handled the same way.
                    If .EmailAddress Then outputRow &= String.Format("""{0}"",", c.EmailAddress.Split("#"c)(0))
                    If .EntityType Then outputRow &= String.Format("""{0}"",", Utility.GetEntityTypeDesc(c.EntityTypeID))
                    If .Fax Then outputRow &= String.Format("""{0}"",", c.FaxPhone)
                    If .FirstName Then outputRow &= String.Format("""{0}"",", c.FirstName)
                    ' Only month and day are exported; for example a year end on 31 December gives
                    ' "12/31", with '/' taken from the current culture's date separator.
                    If .FYEnding Then outputRow &= String.Format("""{0}"",", c.FYEnding.ToString("MM/dd"))
                    If .HomePhone Then outputRow &= String.Format("""{0}"",", c.HomePhone)
                    If .IntPhone Then outputRow &= String.Format("""{0}"",", c.IntPhone)
                    If .LastName Then outputRow &= String.Format("""{0}"",", c.LastName)
                    If .MainPhone Then outputRow &= String.Format("""{0}"",", c.MainPhone)
                    If .MobilePhone Then outputRow &= String.Format("""{0}"",", c.MobilePhone)
                    If .Pager Then outputRow &= String.Format("""{0}"",", c.Pager)
                    If .ProductLine1 Then outputRow &= String.Format("""{0}"",", Utility.GetProductLineDesc(c.ProductLine1ID))
                    If .ProductLine2 Then outputRow &= String.Format("""{0}"",", Utility.GetProductLineDesc(c.ProductLine2ID))
                    If .ProductLine3 Then outputRow &= String.Format("""{0}"",", Utility.GetProductLineDesc(c.ProductLine3ID))
                    If .Profession Then outputRow &= String.Format("""{0}"",", Utility.GetProfessionDesc(c.ProfessionID))
                    If .QBListID Then outputRow &= String.Format("""{0}"",", c.QBListID)
                    If .SocialSecNum Then outputRow &= String.Format("""{0}"",", c.SocialSecurityNum)
                    If .State Then outputRow &= String.Format("""{0}"",", Utility.GetStateName(c.State))
                    If .StateBoardNum Then outputRow &= String.Format("""{0}"",", c.StateBoardNumber)
                    If .Title Then outputRow &= String.Format("""{0}"",", c.Title)
                    If .WebAddress Then outputRow &= String.Format("""{0}"",", c.WebAddress.Split("#"c)(0))
                    If .WorkPhone Then outputRow &= String.Format("""{0}"",", c.WorkPhone)
                    If .Zip Then outputRow &= String.Format("""{0}"",", c.ZipCode)

                    ' Removes the comma left by the last field. For example, with City and
                    ' CompanyName selected the row ends as "Springfield","Acme" with no trailing
                    ' comma.
                    If outputRow.Substring(outputRow.Length - 1) = "," Then
                        outputRow = outputRow.Substring(0, outputRow.Length - 1)
                    End If

                    outputRow &= vbNewLine

                    ' Rows are appended by string concatenation, one line per contact in list
                    ' order.
                    outputFile &= outputRow
                End With
            Catch ex As Exception

            End Try
        Next
        Return outputFile
    End Function

    ''' <summary>
    ''' Builds the header line with the same flags, in the same order, as the rows in ExportToCSV.
    ''' </summary>
    Private Function CreateCSVRowHeader(fields As ExportFields) As String
        Dim s As String = String.Empty

        With fields
            If .AccountMgr Then s &= """Account Manager"","
            If .AccountNum Then s &= """Account Number"","
            If .Address1 Then s &= """Address 1"","
            If .Address2 Then s &= """Address 2"","
            If .Address3 Then s &= """Address 3"","
            If .BillingContact Then s &= """Bill To Contact"","
            If .BillingMgr Then s &= """Billing Manager"","
            If .City Then s &= """City"","
            ' Client-service headers use the names Utility.GetClientServiceName returns for each
            ' label key, so the header text follows that lookup.
            If .ClientService1 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("AccountingLabel"))
            If .ClientService2 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("EstimateLabel"))
            If .ClientService3 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("MarketingLabel"))
            If .ClientService4 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("OrganizerLabel"))
            If .ClientService5 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("PayrollLabel"))
            If .ClientService6 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("PersonalLabel"))
            If .ClientService7 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("SalesTaxReturnLabel"))
            If .ClientService8 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("TaxLabel"))
            If .ClientService9 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("UD1Label"))
            If .ClientService10 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("UD2Label"))
            If .ClientService11 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("UD3Label"))
            If .ClientService12 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("UD4Label"))
            If .ClientService13 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("UD5Label"))
            If .ClientService14 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("UD6Label"))
            If .ClientService15 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("UD7Label"))
            If .ClientService16 Then s &= String.Format("""{0}"",", Utility.GetClientServiceName("UD8Label"))
            If .CompanyName Then s &= """Company Name"","
            If .ContactType Then s &= """Contact Type"","
            ' Custom-field headers are looked up by number 1 to 5, matching the Custom1 to Custom5
            ' values in each row.
            If .Custom1 Then s &= String.Format("""{0}"",", Utility.GetCustomFieldName(1))
            If .Custom2 Then s &= String.Format("""{0}"",", Utility.GetCustomFieldName(2))
            If .Custom3 Then s &= String.Format("""{0}"",", Utility.GetCustomFieldName(3))
            If .Custom4 Then s &= String.Format("""{0}"",", Utility.GetCustomFieldName(4))
            If .Custom5 Then s &= String.Format("""{0}"",", Utility.GetCustomFieldName(5))
            If .EDDNum Then s &= """EDD Number"","
            If .EmailAddress Then s &= """Email"","
            If .EntityType Then s &= """Entity Type"","
            If .Fax Then s &= """Fax"","
            If .FirstName Then s &= """First Name"","
            If .FYEnding Then s &= """Fiscal Year Ending"","
            If .HomePhone Then s &= """Home Phone"","
            If .IntPhone Then s &= """Internation Phone"","
            If .LastName Then s &= """Last Name"","
            If .MainPhone Then s &= """Main Phone"","
            If .MobilePhone Then s &= """Mobile Phone"","
            If .Pager Then s &= """Pager"","
            If .ProductLine1 Then s &= """Product Line 1"","
            If .ProductLine2 Then s &= """Product Line 2"","
            If .ProductLine3 Then s &= """Product Line 3"","
            If .Profession Then s &= """Profession"","
            If .QBListID Then s &= """QBListID"","
            If .SocialSecNum Then s &= """Social Security Number"","
            If .State Then s &= """State"","
            If .StateBoardNum Then s &= """State Board Number"","
            If .Title Then s &= """Title"","
            If .WebAddress Then s &= """Web Address"","
            If .WorkPhone Then s &= """Work Phone"","
            If .Zip Then s &= """Zip Code"","

        End With

        ' If no flag is set, s is empty and Substring(-1) throws ArgumentOutOfRangeException; this
        ' is outside any handler, so the exception reaches the caller of ExportToCSV before any
        ' row is built.
        If s.Substring(s.Length - 1) = "," Then
            s = s.Substring(0, s.Length - 1)
        End If

        Return s
    End Function

    ''' <summary>
    ''' One Boolean flag per exportable field. The CSV export reads all of them except AltPhone,
    ''' AltPhoneDesc, BirthDate, ClientSince and StateIDNum, which only ExportToXML reads.
    ''' </summary>
    Public Class ExportFields
        Public Property CompanyName As Boolean
        Public Property FirstName As Boolean
        Public Property LastName As Boolean
        Public Property AccountNum As Boolean
        Public Property Address1 As Boolean
        Public Property Address2 As Boolean
        Public Property Address3 As Boolean
        Public Property City As Boolean
        Public Property State As Boolean
        Public Property Zip As Boolean
        Public Property MainPhone As Boolean
        Public Property HomePhone As Boolean
        Public Property WorkPhone As Boolean
        Public Property MobilePhone As Boolean
        Public Property Pager As Boolean
        Public Property Fax As Boolean
        Public Property AltPhoneDesc As Boolean
        Public Property AltPhone As Boolean
        Public Property IntPhone As Boolean
        Public Property BirthDate As Boolean
        Public Property ClientSince As Boolean
        Public Property ContactType As Boolean
        Public Property EntityType As Boolean
        Public Property Profession As Boolean
        Public Property ProductLine1 As Boolean
        Public Property ProductLine2 As Boolean
        Public Property ProductLine3 As Boolean
        Public Property Custom1 As Boolean
        Public Property Custom2 As Boolean
        Public Property Custom3 As Boolean
        Public Property Custom4 As Boolean
        Public Property Custom5 As Boolean
        Public Property BillingContact As Boolean
        Public Property AccountMgr As Boolean
        Public Property BillingMgr As Boolean
        Public Property SocialSecNum As Boolean
        Public Property EDDNum As Boolean
        Public Property StateBoardNum As Boolean
        Public Property StateIDNum As Boolean
        Public Property FYEnding As Boolean
        Public Property QBListID As Boolean
        Public Property EmailAddress As Boolean
        Public Property WebAddress As Boolean
        Public Property Title As Boolean
        Public Property ClientService1 As Boolean
        Public Property ClientService2 As Boolean
        Public Property ClientService3 As Boolean
        Public Property ClientService4 As Boolean
        Public Property ClientService5 As Boolean
        Public Property ClientService6 As Boolean
        Public Property ClientService7 As Boolean
        Public Property ClientService8 As Boolean
        Public Property ClientService9 As Boolean
        Public Property ClientService10 As Boolean
        Public Property ClientService11 As Boolean
        Public Property ClientService12 As Boolean
        Public Property ClientService13 As Boolean
        Public Property ClientService14 As Boolean
        Public Property ClientService15 As Boolean
        Public Property ClientService16 As Boolean
    End Class

    Private Function ExportToXML(Fields As ExportFields) As Object
        Dim ds As New DataSet

        ' Columns are added only for selected flags, named after the fields and in an order that
        ' differs from the CSV export.
        Dim dt As New DataTable("tblContacts")

        With Fields
            'Adding all
            If .CompanyName Then dt.Columns.Add("CompanyName")
            If .FirstName Then dt.Columns.Add("FirstName")
            If .LastName Then dt.Columns.Add("LastName")
            If .Title Then dt.Columns.Add("Title")
            If .ContactType Then dt.Columns.Add("ContactType")
            If .AccountMgr Then dt.Columns.Add("AccountManager")
            If .AccountNum Then dt.Columns.Add("AccountNumber")
            If .Address1 Then dt.Columns.Add("AddressLine1")
            If .Address2 Then dt.Columns.Add("AddressLine2")
            If .Address3 Then dt.Columns.Add("AddressLine3")
            If .City Then dt.Columns.Add("City")
            If .State Then dt.Columns.Add("State")
            If .Zip Then dt.Columns.Add("Zip")
            If .AltPhone Then dt.Columns.Add("AltPhone")
            If .AltPhoneDesc Then dt.Columns.Add("AltPhoneDesc")
            If .BillingContact Then dt.Columns.Add("BillingContact")
            If .BillingMgr Then dt.Columns.Add("BillingManager")
            If .BirthDate Then dt.Columns.Add("DOB")
            If .ClientService1 Then dt.Columns.Add("ClientService1")
            If .ClientService2 Then dt.Columns.Add("ClientService2")
            If .ClientService3 Then dt.Columns.Add("ClientService3")
            If .ClientService4 Then dt.Columns.Add("ClientService4")
            If .ClientService5 Then dt.Columns.Add("ClientService5")
            If .ClientService6 Then dt.Columns.Add("ClientService6")
            If .ClientService7 Then dt.Columns.Add("ClientService7")
            If .ClientService8 Then dt.Columns.Add("ClientService8")
            If .ClientService9 Then dt.Columns.Add("ClientService9")
            If .ClientService10 Then dt.Columns.Add("ClientService10")
            If .ClientService11 Then dt.Columns.Add("ClientService11")
            If .ClientService12 Then dt.Columns.Add("ClientService12")
            If .ClientService13 Then dt.Columns.Add("ClientService13")
            If .ClientService14 Then dt.Columns.Add("ClientService14")
            If .ClientService15 Then dt.Columns.Add("ClientService15")
            If .ClientService16 Then dt.Columns.Add("ClientService16")
            If .ClientSince Then dt.Columns.Add("ClientSince")
            If .Custom1 Then dt.Columns.Add("Custom1")
            If .Custom2 Then dt.Columns.Add("Custom2")
            If .Custom3 Then dt.Columns.Add("Custom3")
            If .Custom4 Then dt.Columns.Add("Custom4")
            If .Custom5 Then dt.Columns.Add("Custom5")
            If .EDDNum Then dt.Columns.Add("EddNumber")
            If .EmailAddress Then dt.Columns.Add("Email")
            If .EntityType Then dt.Columns.Add("EntityType")
            If .FYEnding Then dt.Columns.Add("FYEnding")
            If .MainPhone Then dt.Columns.Add("MainPhone")
            If .HomePhone Then dt.Columns.Add("HomePhone")
            If .WorkPhone Then dt.Columns.Add("WorkPhone")
            If .Fax Then dt.Columns.Add("Fax")
            If .MobilePhone Then dt.Columns.Add("MobilePhone")
            If .IntPhone Then dt.Columns.Add("IntPhone")
            If .Pager Then dt.Columns.Add("Pager")
            If .ProductLine1 Then dt.Columns.Add("ProductLine1")
            If .ProductLine2 Then dt.Columns.Add("ProductLine2")
            If .ProductLine3 Then dt.Columns.Add("ProductLine3")
            If .Profession Then dt.Columns.Add("Profession")
            If .QBListID Then dt.Columns.Add("QBListID")
            If .SocialSecNum Then dt.Columns.Add("SocialSecurityNumber")
            If .StateBoardNum Then dt.Columns.Add("StateBoardNumber")
            If .StateIDNum Then dt.Columns.Add("StateIDNumber")
            If .WebAddress Then dt.Columns.Add("WebAddress")

        End With
    End Function

    Public Function Contains(ContactID As Integer) As Boolean
        ' Checks only the loaded list, not the database, so a contact saved elsewhere but not
        ' loaded gives False.
        Dim c = From x As Contact In Me Where x.ContactID = ContactID

        If c.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub GetFromFilter(Optional ByVal Estimates As Boolean = False, _
                             Optional ByVal Organizer As Boolean = False, _
                             Optional ByVal Payroll As Boolean = False, _
                             Optional ByVal SalesTax As Boolean = False, _
                             Optional ByVal Accounting As Boolean = False, _
                             Optional ByVal Tax As Boolean = False, _
                             Optional ByVal Personal As Boolean = False, _
                             Optional ByVal Marketing As Boolean = False, _
                             Optional ByVal UD1 As Boolean = False, _
                             Optional ByVal UD2 As Boolean = False, _
                             Optional ByVal UD3 As Boolean = False, _
                             Optional ByVal UD4 As Boolean = False, _
                             Optional ByVal UD5 As Boolean = False, _
                             Optional ByVal UD6 As Boolean = False, _
                             Optional ByVal UD7 As Boolean = False, _
                             Optional ByVal UD8 As Boolean = False)
        ' The filter replaces the list's contents; contacts loaded earlier are dropped from the
        ' list but not from the database.
        Me.Clear()
        ' A contact is loaded when any selected label is set on its row. For example, Tax True and
        ' Payroll True loads contacts with either label. With every argument False the condition
        ' is false for every row and the list stays empty. Current and non-current contacts are
        ' both loaded, unsorted.
        Dim q = From x In db.tblContacts Select x _
                Where (Accounting = True And x.fldAccountingLabel = True) _
                Or (Estimates = True And x.fldEstimateLabel = True) _
                Or (Marketing = True And x.fldMarketingLabel = True) _
                Or (Organizer = True And x.fldOrganizerLabel = True) _
                Or (Payroll = True And x.fldPayrollLabel = True) _
                Or (Personal = True And x.fldPersonalLabel = True) _
                Or (SalesTax = True And x.fldSalesTaxReturnLabel = True) _
                Or (Tax = True And x.fldTaxLabel = True) _
                Or (UD1 = True And x.fldUD1Label = True) _
                Or (UD2 = True And x.fldUD2Label = True) _
                Or (UD3 = True And x.fldUD3Label = True) _
                Or (UD4 = True And x.fldUD4Label = True) _
                Or (UD5 = True And x.fldUD5Label = True) _
                Or (UD6 = True And x.fldUD6Label = True) _
                Or (UD7 = True And x.fldUD7Label = True) _
                Or (UD8 = True And x.fldUD8Label = True)
        For Each c In q
            Me.Add(New Contact(c))
        Next
    End Sub

    ''' <summary>
    ''' Reads the document-folder setting for one company from tblMyCompanyInfos.
    ''' </summary>
    Private Function CreateFolders(MyCompanyID As Integer) As Boolean
        'Checking to see if user wants folder auto created automatically
        Dim retval As Boolean = False
        Dim q = From x In db.tblMyCompanyInfos _
                Where x.fldCompanyID = MyCompanyID _
                Select x.fldDocumentAutoCreateFolders
        ' Only the first matching row is used; when the company has no row, the loop never runs
        ' and the result is False.
        For Each i As Boolean? In q
            retval = CBool(i)
            Exit For
        Next

        Return retval
    End Function

#Region "IDisposable Support"
    ''' <summary>
    ''' Set after the first call so that later Dispose calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean = False ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Each contact is disposed and the list cleared before the shared context, so no
                ' contact is left using a context that has already been disposed.
                For Each c In Me
                    c.Dispose()
                Next
                Me.Clear()
                ' After this the manager's queries and saves cannot be used, because every one of
                ' them goes through db.
                db.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
