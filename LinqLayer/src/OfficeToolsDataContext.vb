' The LINQ to SQL model of the database (Schema.sql): the data context, its tables and the
' columns the code uses, in attribute mapping as the designer writes it. Associations and
' computed members are in OfficeToolsDataContext.Partial.vb.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Database(Name:="OfficeToolsPro")> _
Partial Public Class OfficeToolsDataContext
    Inherits DataContext

    ''' <summary>
    ''' The string goes to DataContext unchanged. It may be a full connection string, a server name
    ''' or a database file path. No MappingSource is passed, so the mapping is read from the
    ''' attributes on these classes.
    ''' </summary>
    Public Sub New(ByVal connection As String)
        ' The base constructor does not open a connection. A bad string shows up on the first
        ' query or SubmitChanges, not here.
        MyBase.New(connection)
    End Sub

    ''' <summary>
    ''' Each table property calls GetTable on every access. The base class keeps one Table per
    ''' entity type, so repeated calls return the same object. Queries built on it run only when
    ''' enumerated. InsertOnSubmit and DeleteOnSubmit only queue work until SubmitChanges.
    ''' </summary>
    Public ReadOnly Property OLMappings() As Table(Of OLMapping)
        Get
            ' OLMapping is mapped to dbo.OLMappings and keyed by its identity column ID.
            Return Me.GetTable(Of OLMapping)()
        End Get
    End Property
    ''' <summary>
    ''' These rows can also be reached per contact through tblContact.tblAltContacts, matched on
    ''' fldContactID. Within one context both routes give the same tracked instances.
    ''' </summary>
    Public ReadOnly Property tblAltContacts() As Table(Of tblAltContact)
        Get
            Return Me.GetTable(Of tblAltContact)()
        End Get
    End Property
    ''' <summary>
    ''' The property name is plural but the mapped table is dbo.tblAvailability, singular, so SQL
    ''' sees the singular name.
    ''' </summary>
    Public ReadOnly Property tblAvailabilities() As Table(Of tblAvailability)
        Get
            Return Me.GetTable(Of tblAvailability)()
        End Get
    End Property
    ''' <summary>
    ''' Calls are also reachable from a contact through tblContact.tblCalls, joined on
    ''' tblCall.fldContactID.
    ''' </summary>
    Public ReadOnly Property tblCalls() As Table(Of tblCall)
        Get
            Return Me.GetTable(Of tblCall)()
        End Get
    End Property
    ''' <summary>
    ''' tblContact sits at the centre of the associations: ten collections hang off it, plus
    ''' references to a billing contact and to two employees.
    ''' </summary>
    Public ReadOnly Property tblContacts() As Table(Of tblContact)
        Get
            Return Me.GetTable(Of tblContact)()
        End Get
    End Property
    ''' <summary>
    ''' No association touches tblCurrentEvent, so every link from it to other tables is written as
    ''' a join in the query.
    ''' </summary>
    Public ReadOnly Property tblCurrentEvents() As Table(Of tblCurrentEvent)
        Get
            Return Me.GetTable(Of tblCurrentEvent)()
        End Get
    End Property
    ''' <summary>
    ''' Documents reach their contact through fldDocumentCompanyID, the OtherKey of
    ''' tblContact.tblDocuments.
    ''' </summary>
    Public ReadOnly Property tblDocuments() As Table(Of tblDocument)
        Get
            Return Me.GetTable(Of tblDocument)()
        End Get
    End Property
    ''' <summary>
    ''' tblDocumentReview rows carry a plain fldDocumentID with no association, so pairing a review
    ''' with its document takes an explicit join.
    ''' </summary>
    Public ReadOnly Property tblDocumentReviews() As Table(Of tblDocumentReview)
        Get
            Return Me.GetTable(Of tblDocumentReview)()
        End Get
    End Property
    ''' <summary>
    ''' Employees are the target of two references on tblContact, tblEmployee and tblEmployee1.
    ''' tblEmployee also adds the computed name properties in its partial class.
    ''' </summary>
    Public ReadOnly Property tblEmployees() As Table(Of tblEmployee)
        Get
            Return Me.GetTable(Of tblEmployee)()
        End Get
    End Property
    ''' <summary>
    ''' Each tblEmployeeBillingRate row pairs a work code with an employee and a rate; no
    ''' association links it to either side.
    ''' </summary>
    Public ReadOnly Property tblEmployeeBillingRates() As Table(Of tblEmployeeBillingRate)
        Get
            Return Me.GetTable(Of tblEmployeeBillingRate)()
        End Get
    End Property
    ''' <summary>
    ''' These rows also load per contact through tblContact.tblFamilyInfos, matched on fldContactID.
    ''' </summary>
    Public ReadOnly Property tblFamilyInfos() As Table(Of tblFamilyInfo)
        Get
            Return Me.GetTable(Of tblFamilyInfo)()
        End Get
    End Property
    ''' <summary>
    ''' tblFormLetter rows stand alone; nothing in the model points to or from them.
    ''' </summary>
    Public ReadOnly Property tblFormLetters() As Table(Of tblFormLetter)
        Get
            Return Me.GetTable(Of tblFormLetter)()
        End Get
    End Property
    ''' <summary>
    ''' The mapped table is dbo.tblInvoice, singular. Invoices link to a contact through
    ''' fldInvoiceContactID, to a status row, and to their time cards.
    ''' </summary>
    Public ReadOnly Property tblInvoices() As Table(Of tblInvoice)
        Get
            Return Me.GetTable(Of tblInvoice)()
        End Get
    End Property
    ''' <summary>
    ''' Mapped to dbo.tblInvoiceWorkCodeDescription, singular, and keyed by a column named fldID.
    ''' </summary>
    Public ReadOnly Property tblInvoiceWorkCodeDescriptions() As Table(Of tblInvoiceWorkCodeDescription)
        Get
            Return Me.GetTable(Of tblInvoiceWorkCodeDescription)()
        End Get
    End Property
    ''' <summary>
    ''' Mapped to dbo.tblMyCompanyInfo. The Table may hold any number of rows, so First throws on an
    ''' empty table, while FirstOrDefault returns Nothing.
    ''' </summary>
    Public ReadOnly Property tblMyCompanyInfos() As Table(Of tblMyCompanyInfo)
        Get
            Return Me.GetTable(Of tblMyCompanyInfo)()
        End Get
    End Property
    ''' <summary>
    ''' tblNote has its own fldContactID, but no collection on tblContact uses it, so notes are not
    ''' reachable from a contact object.
    ''' </summary>
    Public ReadOnly Property tblNotes() As Table(Of tblNote)
        Get
            Return Me.GetTable(Of tblNote)()
        End Get
    End Property
    ''' <summary>
    ''' Payments are also reachable per contact through tblContact.tblPayments, matched on
    ''' fldPaymentContactID.
    ''' </summary>
    Public ReadOnly Property tblPayments() As Table(Of tblPayment)
        Get
            Return Me.GetTable(Of tblPayment)()
        End Get
    End Property
    ''' <summary>
    ''' Mapped to dbo.tblProject, singular. Projects load per contact through fldProjectContactID.
    ''' </summary>
    Public ReadOnly Property tblProjects() As Table(Of tblProject)
        Get
            Return Me.GetTable(Of tblProject)()
        End Get
    End Property
    ''' <summary>
    ''' Mapped to dbo.tblProjectAssignStaff, singular; each row carries a project and an employee
    ''' number.
    ''' </summary>
    Public ReadOnly Property tblProjectAssignStaffs() As Table(Of tblProjectAssignStaff)
        Get
            Return Me.GetTable(Of tblProjectAssignStaff)()
        End Get
    End Property
    ''' <summary>
    ''' Project notes carry fldProjectNoteProjectID with no association, so they are queried from
    ''' here and filtered by that column.
    ''' </summary>
    Public ReadOnly Property tblProjectNotes() As Table(Of tblProjectNote)
        Get
            Return Me.GetTable(Of tblProjectNote)()
        End Get
    End Property
    ''' <summary>
    ''' Rates per project, work code and employee; the same numbers appear without a project in
    ''' tblEmployeeBillingRates.
    ''' </summary>
    Public ReadOnly Property tblProjectRates() As Table(Of tblProjectRate)
        Get
            Return Me.GetTable(Of tblProjectRate)()
        End Get
    End Property
    ''' <summary>
    ''' The property shares its name with the entity class tblProjectStatus. In the Of clause the
    ''' name still means the type. It is separate from valTblProjectStatus below, which maps a
    ''' different table.
    ''' </summary>
    Public ReadOnly Property tblProjectStatus() As Table(Of tblProjectStatus)
        Get
            Return Me.GetTable(Of tblProjectStatus)()
        End Get
    End Property
    ''' <summary>
    ''' Each row pairs a project number with a status number; no association is declared on either
    ''' column.
    ''' </summary>
    Public ReadOnly Property tblProjectStatusRelations() As Table(Of tblProjectStatusRelation)
        Get
            Return Me.GetTable(Of tblProjectStatusRelation)()
        End Get
    End Property
    ''' <summary>
    ''' tblRelationship stores its two contact columns as text, not as integer keys.
    ''' </summary>
    Public ReadOnly Property tblRelationships() As Table(Of tblRelationship)
        Get
            Return Me.GetTable(Of tblRelationship)()
        End Get
    End Property
    ''' <summary>
    ''' Mapped to dbo.tblSchedule. Schedule rows also load per contact through fldScheduleContactID.
    ''' </summary>
    Public ReadOnly Property tblSchedules() As Table(Of tblSchedule)
        Get
            Return Me.GetTable(Of tblSchedule)()
        End Get
    End Property
    ''' <summary>
    ''' Mapped to dbo.tblTimeCard. A time card is reachable both from its contact and from its
    ''' invoice through the two collections in the partial classes.
    ''' </summary>
    Public ReadOnly Property tblTimeCards() As Table(Of tblTimeCard)
        Get
            Return Me.GetTable(Of tblTimeCard)()
        End Get
    End Property
    ''' <summary>
    ''' Expense rows point to a time card through fldTCExpenseTimeCardID; no association loads them
    ''' from the card.
    ''' </summary>
    Public ReadOnly Property tblTimeCardExpenses() As Table(Of tblTimeCardExpense)
        Get
            Return Me.GetTable(Of tblTimeCardExpense)()
        End Get
    End Property
    ''' <summary>
    ''' Mapped to dbo.tblTimeCardMileage, singular, and joined to a card only through
    ''' fldTCMileageTimeCardID in queries.
    ''' </summary>
    Public ReadOnly Property tblTimeCardMileages() As Table(Of tblTimeCardMileage)
        Get
            Return Me.GetTable(Of tblTimeCardMileage)()
        End Get
    End Property
    ''' <summary>
    ''' Mapped to dbo.tblToDo; to-dos load per contact through fldToDoContactID.
    ''' </summary>
    Public ReadOnly Property tblToDos() As Table(Of tblToDo)
        Get
            Return Me.GetTable(Of tblToDo)()
        End Get
    End Property
    ''' <summary>
    ''' This and the following val properties expose small lookup tables, each with an identity key
    ''' and a few describing columns.
    ''' </summary>
    Public ReadOnly Property valTblBusinessRelationships() As Table(Of valTblBusinessRelationship)
        Get
            Return Me.GetTable(Of valTblBusinessRelationship)()
        End Get
    End Property
    ''' <summary>
    ''' Mapped to dbo.valTblContactCustom1, singular; the s is added only on the property.
    ''' </summary>
    Public ReadOnly Property valTblContactCustom1s() As Table(Of valTblContactCustom1)
        Get
            Return Me.GetTable(Of valTblContactCustom1)()
        End Get
    End Property
    ''' <summary>
    ''' Same shape as valTblContactCustom1s, with the same three columns declared in a different
    ''' order. LINQ to SQL binds columns by name, so the order has no effect.
    ''' </summary>
    Public ReadOnly Property valTblContactCustom2s() As Table(Of valTblContactCustom2)
        Get
            Return Me.GetTable(Of valTblContactCustom2)()
        End Get
    End Property
    ''' <summary>
    ''' Holds fldContactType strings keyed by fldContactTypeID, the same name as the tblContact
    ''' column; no association joins the two.
    ''' </summary>
    Public ReadOnly Property valTblContactTypes() As Table(Of valTblContactType)
        Get
            Return Me.GetTable(Of valTblContactType)()
        End Get
    End Property
    ''' <summary>
    ''' The class name valTblCountry is singular and the table dbo.valTblCountries is plural.
    ''' tblContact stores its country as text in fldCountry, not as this key.
    ''' </summary>
    Public ReadOnly Property valTblCountries() As Table(Of valTblCountry)
        Get
            Return Me.GetTable(Of valTblCountry)()
        End Get
    End Property
    ''' <summary>
    ''' The table name in the mapping is spelled dbo.valtblEntityTypes with a lower-case t. SQL
    ''' Server resolves it according to the database collation.
    ''' </summary>
    Public ReadOnly Property valTblEntityTypes() As Table(Of valTblEntityType)
        Get
            Return Me.GetTable(Of valTblEntityType)()
        End Get
    End Property
    ''' <summary>
    ''' File types also carry archive intervals in months and years as integers.
    ''' </summary>
    Public ReadOnly Property valTblFileTypes() As Table(Of valTblFileType)
        Get
            Return Me.GetTable(Of valTblFileType)()
        End Get
    End Property
    ''' <summary>
    ''' Keyed by fldGLID; tblInvoice.fldInvoiceGLID holds values of the same kind without an
    ''' association.
    ''' </summary>
    Public ReadOnly Property valTblGLAccounts() As Table(Of valTblGLAccount)
        Get
            Return Me.GetTable(Of valTblGLAccount)()
        End Get
    End Property
    ''' <summary>
    ''' Each closing has a title and a text, both limited to 255 characters.
    ''' </summary>
    Public ReadOnly Property valTblInvoiceClosings() As Table(Of valTblInvoiceClosing)
        Get
            Return Me.GetTable(Of valTblInvoiceClosing)()
        End Get
    End Property
    ''' <summary>
    ''' Headings mirror closings: a title and a text of 255 characters each.
    ''' </summary>
    Public ReadOnly Property valTblInvoiceHeadings() As Table(Of valTblInvoiceHeading)
        Get
            Return Me.GetTable(Of valTblInvoiceHeading)()
        End Get
    End Property
    ''' <summary>
    ''' Target of tblInvoice.valTblInvoiceStatus. Deleting a row here while invoices still hold its
    ''' number leaves those references returning Nothing once reloaded.
    ''' </summary>
    Public ReadOnly Property valTblInvoiceStatus() As Table(Of valTblInvoiceStatus)
        Get
            Return Me.GetTable(Of valTblInvoiceStatus)()
        End Get
    End Property
    ''' <summary>
    ''' Locations carry a capacity and a sort order besides their description.
    ''' </summary>
    Public ReadOnly Property valTblLocations() As Table(Of valTblLocation)
        Get
            Return Me.GetTable(Of valTblLocation)()
        End Get
    End Property
    ''' <summary>
    ''' Pay periods are a key and a description; tblMyCompanyInfo.fldPayPeriodID holds a value of
    ''' the same name.
    ''' </summary>
    Public ReadOnly Property valTblPayPeriods() As Table(Of valTblPayPeriod)
        Get
            Return Me.GetTable(Of valTblPayPeriod)()
        End Get
    End Property
    ''' <summary>
    ''' The table name is spelled dbo.valtblProfessions with a lower-case t, while class and
    ''' property use an upper-case T.
    ''' </summary>
    Public ReadOnly Property valTblProfessions() As Table(Of valTblProfession)
        Get
            Return Me.GetTable(Of valTblProfession)()
        End Get
    End Property
    ''' <summary>
    ''' The widest lookup: most of its columns are declared NOT NULL and map to non-nullable .NET
    ''' types.
    ''' </summary>
    Public ReadOnly Property valTblProjectDescriptions() As Table(Of valTblProjectDescription)
        Get
            Return Me.GetTable(Of valTblProjectDescription)()
        End Get
    End Property
    ''' <summary>
    ''' Mapped to dbo.valtblProjectStatuses. The class here is valTblProjectStatus, not the
    ''' tblProjectStatus entity.
    ''' </summary>
    Public ReadOnly Property valTblProjectStatuses() As Table(Of valTblProjectStatus)
        Get
            Return Me.GetTable(Of valTblProjectStatus)()
        End Get
    End Property
    ''' <summary>
    ''' Reminder units are a key and a description only.
    ''' </summary>
    Public ReadOnly Property valTblReminderUnits() As Table(Of valTblReminderUnit)
        Get
            Return Me.GetTable(Of valTblReminderUnit)()
        End Get
    End Property
    ''' <summary>
    ''' The color value is held as text in fldScheduleColorNumber, while
    ''' tblSchedule.fldScheduleTypeColor is an integer.
    ''' </summary>
    Public ReadOnly Property valTblScheduleColors() As Table(Of valTblScheduleColor)
        Get
            Return Me.GetTable(Of valTblScheduleColor)()
        End Get
    End Property
    ''' <summary>
    ''' Work codes carry prices, accounts, flags and sort keys. Several other tables hold
    ''' fldWorkCodeID-style numbers without associations.
    ''' </summary>
    Public ReadOnly Property valTblWorkCodes() As Table(Of valTblWorkCode)
        Get
            Return Me.GetTable(Of valTblWorkCode)()
        End Get
    End Property
    ''' <summary>
    ''' Both the class and the property use a lower-case t. VB identifiers are case-insensitive, so
    ''' code spelling valTblContactCustom5s still reaches this property.
    ''' </summary>
    Public ReadOnly Property valtblContactCustom5s() As Table(Of valtblContactCustom5)
        Get
            Return Me.GetTable(Of valtblContactCustom5)()
        End Get
    End Property
End Class

<Table(Name:="dbo.OLMappings")> _
Partial Public Class OLMapping
    ''' <summary>
    ''' The database fills this primary key. IsDbGenerated keeps the value out of the INSERT, and
    ''' AutoSync.OnInsert copies the new identity back after SubmitChanges, so a new object reads 0
    ''' until then. Storage names the hidden _ID field behind the auto-implemented property. LINQ to
    ''' SQL reads and writes that field directly, so logic later added to the property accessors is
    ''' skipped during loading.
    ''' </summary>
    <Column(Storage:="_ID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property ID As Integer
    ''' <summary>
    ''' With no Name given, the column name is the property name, so renaming the property renames
    ''' the column SQL targets. UpdateCheck.Never leaves the column out of the WHERE clause of
    ''' UPDATE and DELETE. With every non-key column set that way, rows are matched by key alone,
    ''' and a change saved elsewhere after this row was read is overwritten without a conflict
    ''' exception.
    ''' </summary>
    <Column(Storage:="_EmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property EmployeeID As Integer?
    ''' <summary>
    ''' NVarChar(255) is the declared size only; nothing in this class trims a longer string before
    ''' it reaches the server. CreateDatabase also uses the DbType text to build the column.
    ''' </summary>
    <Column(Storage:="_EntryID", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property EntryID As String
    ''' <summary>
    ''' EmployeeID and ItemID are nullable integers that no association uses. Tying a mapping row to
    ''' what it names takes an explicit join.
    ''' </summary>
    <Column(Storage:="_ItemID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property ItemID As Integer?
    ''' <summary>
    ''' ItemType is an integer whose values are given meaning only by the code that writes it; the
    ''' mapping adds no enum or check.
    ''' </summary>
    <Column(Storage:="_ItemType", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property ItemType As Integer?
    ''' <summary>
    ''' DateTime maps to Date?. SQL Server's datetime cannot hold Date.MinValue, so an unset time
    ''' belongs in Nothing, not in the default Date. Stored times are rounded to steps of about
    ''' three milliseconds, so a value read back may differ in its last digits.
    ''' </summary>
    <Column(Storage:="_LastModified", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property LastModified As Date?
End Class

<Table(Name:="dbo.tblAltContacts")> _
Partial Public Class tblAltContact
    ''' <summary>
    ''' Identity key of each tblAltContact row, filled on insert. It is separate from fldContactID
    ''' below, which ties the row to its parent contact.
    ''' </summary>
    <Column(Storage:="_fldAltContactID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldAltContactID As Integer
    ''' <summary>
    ''' The phone, extension, fax, pager and mobile columns are plain strings with no format
    ''' enforced by the mapping. Nothing is stored as NULL and "" as an empty string, so the two
    ''' read back differently.
    ''' </summary>
    <Column(Storage:="_fldWorkPhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWorkPhone As String
    <Column(Storage:="_fldWorkExt", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWorkExt As String
    <Column(Storage:="_fldHomePhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldHomePhone As String
    <Column(Storage:="_fldFax", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFax As String
    <Column(Storage:="_fldPager", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPager As String
    <Column(Storage:="_fldMobile", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldMobile As String
    ''' <summary>
    ''' A single address string of up to 255 characters; the mapping does not check its form.
    ''' </summary>
    <Column(Storage:="_fldEmailAddress", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmailAddress As String
    ''' <summary>
    ''' NVarChar(MAX) lifts the length limit. No column here is marked IsDelayLoaded, so the full
    ''' text is read every time the row is loaded.
    ''' </summary>
    <Column(Storage:="_fldNotes", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNotes As String
    ''' <summary>
    ''' Three address lines, city, state, zip, location and country are all separate 255-character
    ''' strings.
    ''' </summary>
    <Column(Storage:="_fldAddressLine1", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAddressLine1 As String
    <Column(Storage:="_fldAddressLine2", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAddressLine2 As String
    <Column(Storage:="_fldAddressLine3", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAddressLine3 As String
    <Column(Storage:="_fldCity", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCity As String
    ''' <summary>
    ''' fldStateID is text here, although its name ends in ID; tblContact has both a text fldStateID
    ''' and an integer fldState.
    ''' </summary>
    <Column(Storage:="_fldStateID", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStateID As String
    <Column(Storage:="_fldZip", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldZip As String
    <Column(Storage:="_fldLocation", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLocation As String
    ''' <summary>
    ''' A nullable date; the same datetime range and rounding rules as every DateTime column apply.
    ''' </summary>
    <Column(Storage:="_fldAltContactDOB", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAltContactDOB As Date?
    <Column(Storage:="_fldAltSalutation", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAltSalutation As String
    ''' <summary>
    ''' fldTitleID is an integer, and fldTitle further down is a separate string. Nothing here keeps
    ''' the two in step.
    ''' </summary>
    <Column(Storage:="_fldTitleID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTitleID As Integer?
    ''' <summary>
    ''' Four custom strings, fldCustom1 to fldCustom4; tblContact has five.
    ''' </summary>
    <Column(Storage:="_fldCustom1", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCustom1 As String
    <Column(Storage:="_fldCustom2", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCustom2 As String
    <Column(Storage:="_fldCustom3", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCustom3 As String
    <Column(Storage:="_fldCustom4", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCustom4 As String
    ''' <summary>
    ''' A nullable employee number with no association.
    ''' </summary>
    <Column(Storage:="_fldSyncEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSyncEmployeeID As Integer?
    ''' <summary>
    ''' A nullable integer; it is not joined to tblRelationship.fldRelationshipID by any
    ''' association.
    ''' </summary>
    <Column(Storage:="_fldRelationshipID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldRelationshipID As Integer?
    <Column(Storage:="_fldCountry", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCountry As String
    ''' <summary>
    ''' fldAudit is a 255-character string. None of the shown code writes it, so its content depends
    ''' on the callers.
    ''' </summary>
    <Column(Storage:="_fldAudit", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAudit As String
    ''' <summary>
    ''' fldModifiedDate and fldModifiedBy are not set by the mapping. Callers must fill them before
    ''' SubmitChanges if they are wanted.
    ''' </summary>
    <Column(Storage:="_fldModifiedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedDate As Date?
    <Column(Storage:="_fldModifiedBy", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedBy As Integer?
    ''' <summary>
    ''' OtherKey of tblContact.tblAltContacts. Nothing leaves the row out of every contact's set.
    ''' Changing the number moves it to another contact's set the next time that set is loaded, but
    ''' an already loaded set keeps its old contents.
    ''' </summary>
    <Column(Storage:="_fldContactID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactID As Integer?
    ''' <summary>
    ''' First and last names here allow 255 characters, unlike the 50 allowed on tblEmployee.
    ''' </summary>
    <Column(Storage:="_fldFirstName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFirstName As String
    <Column(Storage:="_fldLastName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLastName As String
    <Column(Storage:="_fldTitle", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTitle As String
    ''' <summary>
    ''' IsArchived, IsDeleted, IsDirty, IsNew and IsPrivate are Boolean?, so each has three states.
    ''' A query filter written as IsDeleted = False becomes IsDeleted = 0 in SQL, which skips rows
    ''' where the column is NULL.
    ''' </summary>
    <Column(Storage:="_IsArchived", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsArchived As Boolean?
    <Column(Storage:="_IsDeleted", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsDeleted As Boolean?
    <Column(Storage:="_IsDirty", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsDirty As Boolean?
    <Column(Storage:="_IsNew", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsNew As Boolean?
    <Column(Storage:="_IsPrivate", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsPrivate As Boolean?
    ''' <summary>
    ''' UniqueID is a nullable integer distinct from the identity key; the mapping neither generates
    ''' it nor requires it to be unique.
    ''' </summary>
    <Column(Storage:="_UniqueID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property UniqueID As Integer?
End Class

<Table(Name:="dbo.tblAvailability")> _
Partial Public Class tblAvailability
    ''' <summary>
    ''' Identity key, filled by the server on insert and copied back by AutoSync.
    ''' </summary>
    <Column(Storage:="_fldAvailabilityID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldAvailabilityID As Integer
    ''' <summary>
    ''' fldEnd and fldBegin, at the end of the class, are full DateTime values, kept apart from the
    ''' separate date and time columns further down.
    ''' </summary>
    <Column(Storage:="_fldEnd", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEnd As Date?
    ''' <summary>
    ''' Three-state flag: True, False or Nothing. In a VB If, Nothing counts as False.
    ''' </summary>
    <Column(Storage:="_fldAvailable", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAvailable As Boolean?
    ''' <summary>
    ''' A nullable integer with no association.
    ''' </summary>
    <Column(Storage:="_fldGradeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldGradeID As Integer?
    ''' <summary>
    ''' Float maps to Double?, binary floating point: 0.1 + 0.2 gives 0.30000000000000004, so
    ''' equality tests on durations can miss.
    ''' </summary>
    <Column(Storage:="_fldDuration", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDuration As Double?
    ''' <summary>
    ''' fldBeginDate and fldBeginTime are both DateTime. A time-only value still carries a date
    ''' part, and a date-only value still carries a time part.
    ''' </summary>
    <Column(Storage:="_fldBeginDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBeginDate As Date?
    <Column(Storage:="_fldBeginTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBeginTime As Date?
    ''' <summary>
    ''' The end pair mirrors the begin pair. Nothing here combines or checks them against fldEnd.
    ''' </summary>
    <Column(Storage:="_fldEndDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEndDate As Date?
    <Column(Storage:="_fldEndTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEndTime As Date?
    ''' <summary>
    ''' An integer day number. .NET's DayOfWeek counts Sunday as 0, and SQL Server's weekday
    ''' numbering depends on DATEFIRST, so writers and readers must agree on one convention.
    ''' </summary>
    <Column(Storage:="_fldDayOfWeek", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDayOfWeek As Integer?
    ''' <summary>
    ''' A three-state flag, like the others in this class.
    ''' </summary>
    <Column(Storage:="_fldRequired", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldRequired As Boolean?
    ''' <summary>
    ''' fldEntityTypeID and fldEntityID are two plain integers with no association.
    ''' </summary>
    <Column(Storage:="_fldEntityTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEntityTypeID As Integer?
    <Column(Storage:="_fldEntityID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEntityID As Integer?
    ''' <summary>
    ''' The category columns repeat the same type-and-id pattern as the entity columns above.
    ''' </summary>
    <Column(Storage:="_fldCategoryTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCategoryTypeID As Integer?
    <Column(Storage:="_fldCategoryID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCategoryID As Integer?
    ''' <summary>
    ''' Double?, like fldDuration. No range is enforced by the mapping.
    ''' </summary>
    <Column(Storage:="_fldStrength", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStrength As Double?
    ''' <summary>
    ''' Full DateTime, the counterpart of fldEnd.
    ''' </summary>
    <Column(Storage:="_fldBegin", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBegin As Date?
End Class

<Table(Name:="dbo.tblCalls")> _
Partial Public Class tblCall
    ''' <summary>
    ''' Identity key. tblContact.tblCalls collects calls by fldContactID, not by this key.
    ''' </summary>
    <Column(Storage:="_fldCallID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldCallID As Integer
    ''' <summary>
    ''' Priority is a plain nullable integer with no lookup behind it in the model.
    ''' </summary>
    <Column(Storage:="_fldPriority", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPriority As Integer?
    ''' <summary>
    ''' Bit NOT NULL maps to a non-nullable Boolean. A new tblCall starts as False and is inserted
    ''' as 0 unless set. A NULL in this column would make loading the row throw, since Nothing
    ''' cannot go into a Boolean.
    ''' </summary>
    <Column(Storage:="_fldCompleted", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCompleted As Boolean
    ''' <summary>
    ''' The completion date and staff number are nullable and are not tied to fldCompleted by the
    ''' mapping; a completed call may still have Nothing here.
    ''' </summary>
    <Column(Storage:="_fldDateCompleted", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDateCompleted As Date?
    <Column(Storage:="_fldCompletedStaffID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCompletedStaffID As Integer?
    ''' <summary>
    ''' A full DateTime for the reminder, unlike the split date and time used for the call itself.
    ''' </summary>
    <Column(Storage:="_fldReminderDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldReminderDateTime As Date?
    ''' <summary>
    ''' A three-state popup flag.
    ''' </summary>
    <Column(Storage:="_fldPopup", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPopup As Boolean?
    ''' <summary>
    ''' The modification stamp and user number are filled only by callers.
    ''' </summary>
    <Column(Storage:="_fldModifiedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedDate As Date?
    <Column(Storage:="_fldModifiedBy", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedBy As Integer?
    ''' <summary>
    ''' fldCallFor is an integer, while fldCallFrom below is a 255-character string.
    ''' </summary>
    <Column(Storage:="_fldCallFor", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCallFor As Integer?
    ''' <summary>
    ''' fldCallDate and fldCallTime are separate DateTime columns; each carries both date and time
    ''' parts.
    ''' </summary>
    <Column(Storage:="_fldCallDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCallDate As Date?
    <Column(Storage:="_fldCallTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCallTime As Date?
    ''' <summary>
    ''' OtherKey of tblContact.tblCalls. A call with Nothing here appears in no contact's set.
    ''' </summary>
    <Column(Storage:="_fldContactID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactID As Integer?
    ''' <summary>
    ''' Subject is limited to 255 characters by the declared type only.
    ''' </summary>
    <Column(Storage:="_fldSubject", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSubject As String
    <Column(Storage:="_fldCallFrom", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCallFrom As String
    ''' <summary>
    ''' Call notes have no length limit and are loaded with every row.
    ''' </summary>
    <Column(Storage:="_fldNotes", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNotes As String
    ''' <summary>
    ''' The creation stamp has no default in the mapping. A new call carries Nothing unless the
    ''' caller sets it.
    ''' </summary>
    <Column(Storage:="_fldCreatedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCreatedDate As Date?
End Class

<Table(Name:="dbo.tblContacts")> _
Partial Public Class tblContact
    ''' <summary>
    ''' Identity key. Ten collections in the partial class match other tables' columns against it,
    ''' and ug matches fldBillingContactID of other contacts to it. A new contact has 0 here until
    ''' SubmitChanges, so child rows added before then cannot carry the real key yet.
    ''' </summary>
    <Column(Storage:="_fldContactID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldContactID As Integer
    ''' <summary>
    ''' A plain nullable employee number. The two employee associations use fldAssignedEmpID and
    ''' fldBillingManagerID instead.
    ''' </summary>
    <Column(Storage:="_fldEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmployeeID As Integer?
    ''' <summary>
    ''' Holds values of valTblEntityType's key name, but no association joins them, so lookups need
    ''' a join.
    ''' </summary>
    <Column(Storage:="_fldEntityTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEntityTypeID As Integer?
    ''' <summary>
    ''' fldEstimateLabel is the first of many Label flags on this class, each a three-state
    ''' Boolean?.
    ''' </summary>
    <Column(Storage:="_fldEstimateLabel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEstimateLabel As Boolean?
    ''' <summary>
    ''' Two extra phone numbers, each with a description string.
    ''' </summary>
    <Column(Storage:="_fldExtraPhone1", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldExtraPhone1 As String
    <Column(Storage:="_fldExtraPhone1Desc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldExtraPhone1Desc As String
    <Column(Storage:="_fldExtraPhone2", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldExtraPhone2 As String
    ''' <summary>
    ''' Spelled fldextraPhone2Desc with a lower-case e. VB code may spell it fldExtraPhone2Desc, but
    ''' the column name sent to SQL is spelled exactly as declared here.
    ''' </summary>
    <Column(Storage:="_fldextraPhone2Desc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldextraPhone2Desc As String
    ''' <summary>
    ''' Fax and FEIN are plain strings with no format check in the mapping.
    ''' </summary>
    <Column(Storage:="_fldFaxPhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFaxPhone As String
    <Column(Storage:="_fldFEIN", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFEIN As String
    <Column(Storage:="_fldFirstName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFirstName As String
    <Column(Storage:="_fldFormalName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFormalName As String
    ''' <summary>
    ''' The fiscal year ending is a nullable date. Only its stored value matters to the mapping; no
    ''' day-of-year logic lives here.
    ''' </summary>
    <Column(Storage:="_fldFYEnding", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFYEnding As Date?
    ''' <summary>
    ''' Gender is a nullable integer code whose values are given meaning by the code that writes it.
    ''' </summary>
    <Column(Storage:="_fldGender", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldGender As Integer?
    ''' <summary>
    ''' Green card number, dates and issuer follow the same pattern as the passport and driver's
    ''' license columns further down.
    ''' </summary>
    <Column(Storage:="_fldGreenCard", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldGreenCard As String
    <Column(Storage:="_fldGreenCardExpDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldGreenCardExpDate As Date?
    <Column(Storage:="_fldGreenCardIssueDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldGreenCardIssueDate As Date?
    <Column(Storage:="_fldGreenCardIssuingEntity", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldGreenCardIssuingEntity As String
    <Column(Storage:="_fldGuarantor", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldGuarantor As String
    <Column(Storage:="_fldHomePhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldHomePhone As String
    ''' <summary>
    ''' A nullable integer with no association.
    ''' </summary>
    <Column(Storage:="_fldIndustryID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldIndustryID As Integer?
    <Column(Storage:="_fldIntPhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldIntPhone As String
    ''' <summary>
    ''' A 255-character billing address string. tblInvoice has a column with the same name and type,
    ''' and nothing keeps the two in step.
    ''' </summary>
    <Column(Storage:="_fldInvoiceBillingAddress", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceBillingAddress As String
    ''' <summary>
    ''' Nullable integers ending in Source accompany many invoice settings on this class; the
    ''' mapping gives them no fixed set of values.
    ''' </summary>
    <Column(Storage:="_fldInvoiceBalanceDueDescSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceBalanceDueDescSource As Integer?
    <Column(Storage:="_fldInvoiceClosingSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceClosingSource As Integer?
    ''' <summary>
    ''' Spelled fldinvoiceDefaultBalanceDueDesc with a lower-case i, while tblMyCompanyInfo spells
    ''' the matching column fldInvoiceDefaultBalanceDueDesc. Column names come from these spellings.
    ''' </summary>
    <Column(Storage:="_fldinvoiceDefaultBalanceDueDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldinvoiceDefaultBalanceDueDesc As String
    ''' <summary>
    ''' The default closing, description and discount texts are each capped at 255 characters.
    ''' </summary>
    <Column(Storage:="_fldInvoiceDefaultClosingParagraph", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultClosingParagraph As String
    <Column(Storage:="_fldInvoiceDefaultDescParagraph", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultDescParagraph As String
    <Column(Storage:="_fldInvoiceDefaultDiscountDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultDiscountDesc As String
    ''' <summary>
    ''' The email format and source are nullable integers, next to the ToBeEmailed flag further
    ''' down.
    ''' </summary>
    <Column(Storage:="_fldInvoiceDefaultEmailFormat", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultEmailFormat As Integer?
    <Column(Storage:="_fldInvoiceDefaultEmailSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultEmailSource As Integer?
    <Column(Storage:="_fldInvoiceDefaultHeaderParagraph", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultHeaderParagraph As String
    ''' <summary>
    ''' Default expense flags are three-state. Code that copies them onto an invoice must decide
    ''' what Nothing turns into.
    ''' </summary>
    <Column(Storage:="_fldInvoiceDefaultIncludeExpense", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultIncludeExpense As Boolean?
    <Column(Storage:="_fldInvoiceDefaultIncludeExpenseNotes", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultIncludeExpenseNotes As Boolean?
    <Column(Storage:="_fldInvoiceDefaultIncludeExpenseNotesSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultIncludeExpenseNotesSource As Integer?
    ''' <summary>
    ''' An integer here and in tblMyCompanyInfo, but tblInvoice.fldInvoiceLevelofDetail is NVarChar.
    ''' Copying between them needs a conversion, for example CStr(2) gives "2".
    ''' </summary>
    <Column(Storage:="_fldInvoiceDefaultLevelofDetail", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultLevelofDetail As Integer?
    <Column(Storage:="_fldInvoiceDefaultLongWorkCodes", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultLongWorkCodes As Boolean?
    <Column(Storage:="_fldInvoiceDefaultPaymentDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPaymentDesc As String
    <Column(Storage:="_fldInvoiceDefaultPrevBalanceDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrevBalanceDesc As String
    ''' <summary>
    ''' The default print flags are all Boolean?, so an If on one treats Nothing as False.
    ''' </summary>
    <Column(Storage:="_fldInvoiceDefaultPrintAging", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrintAging As Boolean?
    <Column(Storage:="_fldInvoiceDefaultPrintColumns", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrintColumns As Boolean?
    <Column(Storage:="_fldInvoiceDefaultPrintHours", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrintHours As Boolean?
    <Column(Storage:="_fldInvoiceDefaultPrintPrevBalancePayment", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrintPrevBalancePayment As Boolean?
    <Column(Storage:="_fldInvoiceDefaultPrintRates", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrintRates As Boolean?
    <Column(Storage:="_fldInvoiceDefaultShowSubtotal", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultShowSubtotal As Boolean?
    <Column(Storage:="_fldInvoiceDefaultToBeEmailed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultToBeEmailed As Boolean?
    <Column(Storage:="_fldInvoiceDefaultToBePrinted", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultToBePrinted As Boolean?
    <Column(Storage:="_fldInvoiceDefaultTotalLineDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultTotalLineDesc As String
    <Column(Storage:="_fldInvoiceDefaultTotalLineDescExp", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultTotalLineDescExp As String
    ''' <summary>
    ''' Two integer type settings, fldInvoiceDefaultType and fldInvoiceDefaultTypeNew, are kept side
    ''' by side; nothing here relates them.
    ''' </summary>
    <Column(Storage:="_fldInvoiceDefaultType", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultType As Integer?
    <Column(Storage:="_fldInvoiceDefaultTypeNew", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultTypeNew As Integer?
    ''' <summary>
    ''' Defaults for closing, header, letterhead and letterhead graphic, each three-state.
    ''' </summary>
    <Column(Storage:="_fldInvoiceDefaultUseClosing", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultUseClosing As Boolean?
    <Column(Storage:="_fldInvoiceDefaultUseHeader", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultUseHeader As Boolean?
    <Column(Storage:="_fldInvoiceDefaultUseLetterHead", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultUseLetterHead As Boolean?
    <Column(Storage:="_fldInvoiceDefaultUseLetterheadGraphic", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultUseLetterheadGraphic As Boolean?
    ''' <summary>
    ''' Another name with a lower-case i, fldinvoiceDefaultZeroAmountDesc; its tblMyCompanyInfo
    ''' counterpart starts fldInvoice.
    ''' </summary>
    <Column(Storage:="_fldinvoiceDefaultZeroAmountDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldinvoiceDefaultZeroAmountDesc As String
    <Column(Storage:="_fldInvoiceDescSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDescSource As Integer?
    ''' <summary>
    ''' fldinvoiceDiscountDescSource also starts with a lower-case i, unlike its Source neighbours.
    ''' </summary>
    <Column(Storage:="_fldinvoiceDiscountDescSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldinvoiceDiscountDescSource As Integer?
    <Column(Storage:="_fldInvoiceHeaderSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceHeaderSource As Integer?
    <Column(Storage:="_fldInvoiceIncludeExpenseSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceIncludeExpenseSource As Integer?
    ''' <summary>
    ''' The inline expense flag and its Source integer sit in adjacent columns.
    ''' </summary>
    <Column(Storage:="_fldInvoiceInlineExpenses", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceInlineExpenses As Boolean?
    <Column(Storage:="_fldInvoiceInlineExpensesSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceInlineExpensesSource As Integer?
    <Column(Storage:="_fldInvoiceLongWorkCodesSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceLongWorkCodesSource As Integer?
    <Column(Storage:="_fldInvoicePaymentDescSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePaymentDescSource As Integer?
    <Column(Storage:="_fldInvoicePrevBalanceDescSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrevBalanceDescSource As Integer?
    <Column(Storage:="_fldInvoicePrintAgingSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintAgingSource As Integer?
    ''' <summary>
    ''' Print flags for amounts, time card notes and work codes each come with a Source integer.
    ''' </summary>
    <Column(Storage:="_fldInvoicePrintAmounts", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintAmounts As Boolean?
    <Column(Storage:="_fldInvoicePrintAmountsSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintAmountsSource As Integer?
    <Column(Storage:="_fldInvoicePrintColumnsSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintColumnsSource As Integer?
    <Column(Storage:="_fldInvoicePrintHoursSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintHoursSource As Integer?
    <Column(Storage:="_fldInvoicePrintInvoiceNumberSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintInvoiceNumberSource As Integer?
    <Column(Storage:="_fldInvoicePrintPrevBalancePaymentSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintPrevBalancePaymentSource As Integer?
    <Column(Storage:="_fldInvoicePrintRatesSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintRatesSource As Integer?
    <Column(Storage:="_fldInvoicePrintTimeCardNotes", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintTimeCardNotes As Boolean?
    <Column(Storage:="_fldInvoicePrintTimeCardNotesSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintTimeCardNotesSource As Integer?
    <Column(Storage:="_fldInvoicePrintWorkCodes", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintWorkCodes As Boolean?
    <Column(Storage:="_fldInvoicePrintWorkCodesSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintWorkCodesSource As Integer?
    <Column(Storage:="_fldInvoiceShowSubtotalSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceShowSubtotalSource As Integer?
    <Column(Storage:="_fldInvoiceToBePrintedSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceToBePrintedSource As Integer?
    <Column(Storage:="_fldInvoiceTotalLineDescExpSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceTotalLineDescExpSource As Integer?
    <Column(Storage:="_fldInvoiceTotalLineDescSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceTotalLineDescSource As Integer?
    ''' <summary>
    ''' fldAccountingLabel sits among the invoice columns. Property order has no effect on the
    ''' mapping, which binds by name.
    ''' </summary>
    <Column(Storage:="_fldAccountingLabel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAccountingLabel As Boolean?
    <Column(Storage:="_fldInvoiceTypeSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceTypeSource As Integer?
    <Column(Storage:="_fldInvoiceUseClosingSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceUseClosingSource As Integer?
    <Column(Storage:="_fldInvoiceUseHeaderSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceUseHeaderSource As Integer?
    <Column(Storage:="_fldInvoiceUseLetterheadGraphic", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceUseLetterheadGraphic As Boolean?
    <Column(Storage:="_fldInvoiceUseLetterheadGraphicSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceUseLetterheadGraphicSource As Integer?
    <Column(Storage:="_fldInvoiceUseLetterheadSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceUseLetterheadSource As Integer?
    <Column(Storage:="_fldInvoiceZeroAmountDescSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceZeroAmountDescSource As Integer?
    ''' <summary>
    ''' The account number is text, so leading zeros and letters are kept as written.
    ''' </summary>
    <Column(Storage:="_fldAccountNumber", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAccountNumber As String
    ''' <summary>
    ''' Last name allows 255 characters here, against 50 on tblEmployee.
    ''' </summary>
    <Column(Storage:="_fldLastName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLastName As String
    ''' <summary>
    ''' The late charge columns are a description, an enable flag, a flat fee, an interest rate and
    ''' a type, most with a Source integer.
    ''' </summary>
    <Column(Storage:="_fldLateChargeDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLateChargeDescription As String
    <Column(Storage:="_fldLateChargeDescriptionSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLateChargeDescriptionSource As Integer?
    <Column(Storage:="_fldLateChargeEnable", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLateChargeEnable As Boolean?
    <Column(Storage:="_fldLateChargeEnableSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLateChargeEnableSource As Integer?
    ''' <summary>
    ''' The flat fee and the interest rate are Double?. In VB a sum involving Nothing gives Nothing,
    ''' so fldLateChargeFlatFee + 5.0 is Nothing while the fee is unset.
    ''' </summary>
    <Column(Storage:="_fldLateChargeFlatFee", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLateChargeFlatFee As Double?
    <Column(Storage:="_fldLateChargeInterestRate", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLateChargeInterestRate As Double?
    ''' <summary>
    ''' The late charge type is a nullable integer, copied per invoice in
    ''' tblInvoice.fldLateChargeType.
    ''' </summary>
    <Column(Storage:="_fldLateChargeType", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLateChargeType As Integer?
    <Column(Storage:="_fldAddressLine1", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAddressLine1 As String
    <Column(Storage:="_fldLateChargeTypeSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLateChargeTypeSource As Integer?
    ''' <summary>
    ''' The main phone and extension are separate strings, as are mobile, pager and the work phone
    ''' and extension.
    ''' </summary>
    <Column(Storage:="_fldMainExtension", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldMainExtension As String
    <Column(Storage:="_fldMainPhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldMainPhone As String
    ''' <summary>
    ''' Marital status is free text, not a code.
    ''' </summary>
    <Column(Storage:="_fldMaritalStatus", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldMaritalStatus As String
    <Column(Storage:="_fldMarketingLabel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldMarketingLabel As Boolean?
    <Column(Storage:="_fldMobilePhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldMobilePhone As String
    ''' <summary>
    ''' The modifier stamp pair is filled only by callers.
    ''' </summary>
    <Column(Storage:="_fldModifiedBy", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedBy As Integer?
    <Column(Storage:="_fldModifiedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedDate As Date?
    <Column(Storage:="_fldNetworkServices", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNetworkServices As Boolean?
    ''' <summary>
    ''' Contact notes have no length limit and are read with every row.
    ''' </summary>
    <Column(Storage:="_fldNotes", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNotes As String
    <Column(Storage:="_fldOccupation", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOccupation As String
    <Column(Storage:="_fldAddressLine2", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAddressLine2 As String
    <Column(Storage:="_fldOrganizerLabel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOrganizerLabel As Boolean?
    ''' <summary>
    ''' A nullable owner number with no association.
    ''' </summary>
    <Column(Storage:="_fldOwnerID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOwnerID As Integer?
    <Column(Storage:="_fldPager", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPager As String
    <Column(Storage:="_fldPassport", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPassport As String
    <Column(Storage:="_fldPassportExpDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPassportExpDate As Date?
    <Column(Storage:="_fldPassportIssueDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPassportIssueDate As Date?
    <Column(Storage:="_fldPassportIssuingEntity", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPassportIssuingEntity As String
    ''' <summary>
    ''' A nullable payment term number with no association.
    ''' </summary>
    <Column(Storage:="_fldPaymentTermID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPaymentTermID As Integer?
    <Column(Storage:="_fldPayrollLabel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPayrollLabel As Boolean?
    <Column(Storage:="_fldPersonalLabel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPersonalLabel As Boolean?
    <Column(Storage:="_fldAddressLine3", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAddressLine3 As String
    ''' <summary>
    ''' fldPrintAs is a 255-character string. It is not derived from the name columns by anything
    ''' here.
    ''' </summary>
    <Column(Storage:="_fldPrintAs", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPrintAs As String
    <Column(Storage:="_fldPrinterServices", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPrinterServices As Boolean?
    ''' <summary>
    ''' Per-contact print-invoice-number flag; tblInvoice and tblMyCompanyInfo each hold their own
    ''' copy.
    ''' </summary>
    <Column(Storage:="_fldPrintInvoiceNumber", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPrintInvoiceNumber As Boolean?
    ''' <summary>
    ''' Three product line numbers, all nullable integers with no lookup association.
    ''' </summary>
    <Column(Storage:="_fldProductLine1ID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProductLine1ID As Integer?
    <Column(Storage:="_fldProductLine2ID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProductLine2ID As Integer?
    <Column(Storage:="_fldProductLine3ID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProductLine3ID As Integer?
    <Column(Storage:="_fldProfessionID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProfessionID As Integer?
    <Column(Storage:="_fldPurchasingInfo", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPurchasingInfo As String
    ''' <summary>
    ''' fldQBDirty, fldQBEditSequence, fldQBErrorDescription and fldQBListID hold state written by
    ''' other code; the mapping treats them as plain columns.
    ''' </summary>
    <Column(Storage:="_fldQBDirty", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBDirty As Boolean?
    <Column(Storage:="_fldQBEditSequence", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBEditSequence As String
    <Column(Storage:="_fldQBErrorDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBErrorDescription As String
    ''' <summary>
    ''' fldAge is stored. Nothing here derives it from fldDOB, so the two can disagree.
    ''' </summary>
    <Column(Storage:="_fldAge", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAge As Integer?
    <Column(Storage:="_fldQBListID", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBListID As String
    ''' <summary>
    ''' fldReferredBy is an integer with no association to another contact.
    ''' </summary>
    <Column(Storage:="_fldReferredBy", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldReferredBy As Integer?
    ''' <summary>
    ''' The relationship number and relationship type number are nullable integers with no
    ''' association.
    ''' </summary>
    <Column(Storage:="_fldRelationshipID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldRelationshipID As Integer?
    <Column(Storage:="_fldRelationshipTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldRelationshipTypeID As Integer?
    <Column(Storage:="_fldReviewEstimates", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldReviewEstimates As Boolean?
    <Column(Storage:="_fldSalesPhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSalesPhone As String
    ''' <summary>
    ''' Double?. The mapping implies no scale, so whether 7.5 or 0.075 stands for a rate is fixed by
    ''' the code that writes it.
    ''' </summary>
    <Column(Storage:="_fldSalesTaxPercentage", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSalesTaxPercentage As Double?
    <Column(Storage:="_fldSalesTaxReturnLabel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSalesTaxReturnLabel As Boolean?
    <Column(Storage:="_fldSalutation", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSalutation As String
    ''' <summary>
    ''' The send-demo and bring-demo flags are separate three-state columns.
    ''' </summary>
    <Column(Storage:="_fldSendDemo", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSendDemo As Boolean?
    <Column(Storage:="_fldSocialSecurityNum", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSocialSecurityNum As String
    ''' <summary>
    ''' ThisKey of the tblEmployee association. Writing this number does not reset an already loaded
    ''' tblEmployee reference, and setting that reference does not write this number.
    ''' </summary>
    <Column(Storage:="_fldAssignedEmpID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAssignedEmpID As Integer?
    <Column(Storage:="_fldSpeedDial", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSpeedDial As String
    ''' <summary>
    ''' A spouse number with no association; a self-join would be needed to load that contact.
    ''' </summary>
    <Column(Storage:="_fldSpouseID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSpouseID As Integer?
    ''' <summary>
    ''' fldState is an integer, while fldStateID below is text. Both exist on the row, and nothing
    ''' keeps them consistent.
    ''' </summary>
    <Column(Storage:="_fldState", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldState As Integer?
    <Column(Storage:="_fldStateBoardNumber", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStateBoardNumber As String
    <Column(Storage:="_fldStateID", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStateID As String
    ''' <summary>
    ''' The sync employee number and the two sync flags are plain columns with no behaviour in the
    ''' mapping.
    ''' </summary>
    <Column(Storage:="_fldSyncEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSyncEmployeeID As Integer?
    <Column(Storage:="_fldSyncToOutlook", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSyncToOutlook As Boolean?
    <Column(Storage:="_fldSyncToQuickBooks", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSyncToQuickBooks As Boolean?
    <Column(Storage:="_fldTaxLabel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTaxLabel As Boolean?
    <Column(Storage:="_fldAudit", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAudit As String
    ''' <summary>
    ''' The tax preparation fee is Double?, with the usual binary rounding of Float columns.
    ''' </summary>
    <Column(Storage:="_fldTaxPrepFee", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTaxPrepFee As Double?
    <Column(Storage:="_fldTechSupportPhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTechSupportPhone As String
    <Column(Storage:="_fldTitle", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTitle As String
    ''' <summary>
    ''' Eight user-defined label flags, fldUD1Label to fldUD8Label, each three-state.
    ''' </summary>
    <Column(Storage:="_fldUD1Label", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD1Label As Boolean?
    <Column(Storage:="_fldUD2Label", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD2Label As Boolean?
    <Column(Storage:="_fldUD3Label", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD3Label As Boolean?
    <Column(Storage:="_fldUD4Label", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD4Label As Boolean?
    <Column(Storage:="_fldUD5Label", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD5Label As Boolean?
    <Column(Storage:="_fldUD6Label", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD6Label As Boolean?
    <Column(Storage:="_fldUD7Label", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD7Label As Boolean?
    <Column(Storage:="_fldUD8Label", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD8Label As Boolean?
    ''' <summary>
    ''' Money maps to Decimal?, which adds exactly: 0.10 + 0.20 gives 0.30. The column keeps four
    ''' decimal places, so a fifth is rounded by the server.
    ''' </summary>
    <Column(Storage:="_fldBeginningBalance", DbType:="Money", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBeginningBalance As Decimal?
    ''' <summary>
    ''' Web address, work address, work extension, work phone and zip code are plain strings.
    ''' </summary>
    <Column(Storage:="_fldWebAddress", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWebAddress As String
    <Column(Storage:="_fldContactWorkAddress", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactWorkAddress As String
    <Column(Storage:="_fldWorkExtension", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWorkExtension As String
    <Column(Storage:="_fldWorkPhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWorkPhone As String
    <Column(Storage:="_fldZipCode", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldZipCode As String
    ''' <summary>
    ''' fldBen1 and fldBen2 are nullable integers.
    ''' </summary>
    <Column(Storage:="_fldBen1", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBen1 As Integer?
    <Column(Storage:="_fldBen2", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBen2 As Integer?
    ''' <summary>
    ''' ThisKey of ug. Setting ug does not write this column, and changing this column does not
    ''' reset an already loaded ug.
    ''' </summary>
    <Column(Storage:="_fldBillingContactID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillingContactID As Integer?
    ''' <summary>
    ''' fldCurrent is three-state. A query filter fldCurrent = True skips rows where it is NULL.
    ''' </summary>
    <Column(Storage:="_fldCurrent", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCurrent As Boolean?
    ''' <summary>
    ''' ThisKey of tblEmployee1. With a value equal to fldAssignedEmpID, both references give the
    ''' same employee object.
    ''' </summary>
    <Column(Storage:="_fldBillingManagerID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillingManagerID As Integer?
    ''' <summary>
    ''' Two tier numbers, fldBillingRateTierID and fldBillingTierID, sit side by side as independent
    ''' nullable integers.
    ''' </summary>
    <Column(Storage:="_fldBillingRateTierID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillingRateTierID As Integer?
    <Column(Storage:="_fldBillingTierID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillingTierID As Integer?
    <Column(Storage:="_fldBringDemo", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBringDemo As Boolean?
    <Column(Storage:="_fldCity", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCity As String
    ''' <summary>
    ''' The client-since date is nullable and is not derived from fldCreatedDate.
    ''' </summary>
    <Column(Storage:="_fldClientSince", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldClientSince As Date?
    ''' <summary>
    ''' Shares its name with tblMyCompanyInfo's key, but no association links them.
    ''' </summary>
    <Column(Storage:="_fldCompanyID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCompanyID As Integer?
    ''' <summary>
    ''' The company name is independent of the first and last name columns. Other tables hold their
    ''' own copies, such as tblCurrentEvent.fldCompanyName.
    ''' </summary>
    <Column(Storage:="_fldCompanyName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCompanyName As String
    <Column(Storage:="_fldComputerServices", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldComputerServices As Boolean?
    ''' <summary>
    ''' The bank address, branch, city, extension, fax, name and phone are strings, while the bank
    ''' state and zip further down are integers.
    ''' </summary>
    <Column(Storage:="_fldContactBankAddress", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactBankAddress As String
    <Column(Storage:="_fldContactBankBranch", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactBankBranch As String
    <Column(Storage:="_fldContactBankCity", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactBankCity As String
    <Column(Storage:="_fldContactBankExt", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactBankExt As String
    <Column(Storage:="_fldContactBankFax", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactBankFax As String
    <Column(Storage:="_fldContactBankName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactBankName As String
    <Column(Storage:="_fldContactBankPhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactBankPhone As String
    <Column(Storage:="_fldContactBankStateID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactBankStateID As Integer?
    <Column(Storage:="_fldContactBankZipCode", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactBankZipCode As Integer?
    ''' <summary>
    ''' Employer, experience and objective are free text.
    ''' </summary>
    <Column(Storage:="_fldContactEmployer", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactEmployer As String
    <Column(Storage:="_fldContactExperience", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactExperience As String
    ''' <summary>
    ''' The income, insurance, assets and net worth columns are whole numbers. A fractional VB value
    ''' must be converted first, and CInt(1234.5) gives 1234 under banker's rounding.
    ''' </summary>
    <Column(Storage:="_fldContactIncome", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactIncome As Integer?
    <Column(Storage:="_fldContactJointIncome", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactJointIncome As Integer?
    <Column(Storage:="_fldContactLifeInsurance", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactLifeInsurance As Integer?
    <Column(Storage:="_fldContactLiquidAssets", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactLiquidAssets As Integer?
    ''' <summary>
    ''' A three-state living trust flag.
    ''' </summary>
    <Column(Storage:="_fldContactLivingTrust", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactLivingTrust As Boolean?
    ''' <summary>
    ''' The middle initial allows 255 characters, although the name suggests one.
    ''' </summary>
    <Column(Storage:="_fldContactMiddleInitial", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactMiddleInitial As String
    <Column(Storage:="_fldContactNetWorth", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactNetWorth As Integer?
    <Column(Storage:="_fldContactObjective", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactObjective As String
    ''' <summary>
    ''' Spouse income and tax brackets are nullable integers like the contact's own.
    ''' </summary>
    <Column(Storage:="_fldContactSpouseIncome", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactSpouseIncome As Integer?
    <Column(Storage:="_fldContactSpouseTaxBracket", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactSpouseTaxBracket As Integer?
    ''' <summary>
    ''' The suppress-pennies flag here and tblInvoice.fldInvoiceSupressPennies are separate columns,
    ''' the latter spelled with one p in Supress.
    ''' </summary>
    <Column(Storage:="_fldContactSuppressPennies", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactSuppressPennies As Boolean?
    <Column(Storage:="_fldContactTaxBracket", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactTaxBracket As Integer?
    ''' <summary>
    ''' Holds values of valTblContactType's key, with no association.
    ''' </summary>
    <Column(Storage:="_fldContactTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactTypeID As Integer?
    ''' <summary>
    ''' The work city and suite are strings, while the work state and zip are integers.
    ''' </summary>
    <Column(Storage:="_fldContactWorkCity", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactWorkCity As String
    <Column(Storage:="_fldContactWorkStateID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactWorkStateID As Integer?
    <Column(Storage:="_fldContactWorkSuite", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactWorkSuite As String
    <Column(Storage:="_fldContactWorkZipCode", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactWorkZipCode As Integer?
    ''' <summary>
    ''' The country is text, not a valTblCountry key.
    ''' </summary>
    <Column(Storage:="_fldCountry", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCountry As String
    ''' <summary>
    ''' The creation stamp pair is filled only by callers.
    ''' </summary>
    <Column(Storage:="_fldCreatedBy", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCreatedBy As Integer?
    <Column(Storage:="_fldCreatedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCreatedDate As Date?
    ''' <summary>
    ''' A three-state credit hold flag; a query for held contacts written as fldCreditHold = True
    ''' skips NULL rows.
    ''' </summary>
    <Column(Storage:="_fldCreditHold", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCreditHold As Boolean?
    ''' <summary>
    ''' Five custom strings, fldCustom1 to fldCustom5. The valTblContactCustom tables hold
    ''' description strings but are not linked by association.
    ''' </summary>
    <Column(Storage:="_fldCustom1", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCustom1 As String
    <Column(Storage:="_fldCustom2", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCustom2 As String
    <Column(Storage:="_fldCustom3", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCustom3 As String
    <Column(Storage:="_fldCustom4", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCustom4 As String
    <Column(Storage:="_fldCustom5", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCustom5 As String
    <Column(Storage:="_fldCustomerNumber", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCustomerNumber As String
    <Column(Storage:="_fldCustServPhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCustServPhone As String
    ''' <summary>
    ''' fldDOB and fldDOI are nullable dates.
    ''' </summary>
    <Column(Storage:="_fldDOB", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDOB As Date?
    <Column(Storage:="_fldDOI", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDOI As Date?
    ''' <summary>
    ''' The driver's license number, dates and issuer repeat the document pattern used for passport
    ''' and green card.
    ''' </summary>
    <Column(Storage:="_fldDriverLicense", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDriverLicense As String
    <Column(Storage:="_fldDriverLicenseExpDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDriverLicenseExpDate As Date?
    <Column(Storage:="_fldDriverLicenseIssueDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDriverLicenseIssueDate As Date?
    <Column(Storage:="_fldDriverLicenseIssuingEntity", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDriverLicenseIssuingEntity As String
    ''' <summary>
    ''' EDD number and email address are plain 255-character strings.
    ''' </summary>
    <Column(Storage:="_fldEDDNumber", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEDDNumber As String
    <Column(Storage:="_fldEmailAddress", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmailAddress As String
    ''' <summary>
    ''' The same five Is flags and UniqueID as on tblAltContact, with the same three-state
    ''' behaviour.
    ''' </summary>
    <Column(Storage:="_IsArchived", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsArchived As Boolean?
    <Column(Storage:="_IsDeleted", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsDeleted As Boolean?
    <Column(Storage:="_IsDirty", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsDirty As Boolean?
    <Column(Storage:="_IsNew", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsNew As Boolean?
    <Column(Storage:="_IsPrivate", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsPrivate As Boolean?
    <Column(Storage:="_UniqueID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property UniqueID As Integer?
    ''' <summary>
    ''' Declared last, after the flags. LINQ to SQL binds by name, so placement does not matter.
    ''' </summary>
    <Column(Storage:="_fldInvoicePrintExpense", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintExpense As Boolean?
End Class

<Table(Name:="dbo.tblCurrentEvents")> _
Partial Public Class tblCurrentEvent
    ''' <summary>
    ''' Identity key of the event row.
    ''' </summary>
    <Column(Storage:="_fldEventID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldEventID As Integer
    ''' <summary>
    ''' tblCall.fldContactID feeds tblContact.tblCalls, but this column feeds no collection.
    ''' </summary>
    <Column(Storage:="_fldContactID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactID As Integer?
    ''' <summary>
    ''' Event type is a nullable integer code.
    ''' </summary>
    <Column(Storage:="_fldEventTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEventTypeID As Integer?
    ''' <summary>
    ''' fldEventFrom is text, not an employee or contact number.
    ''' </summary>
    <Column(Storage:="_fldEventFrom", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEventFrom As String
    ''' <summary>
    ''' A three-state done flag, alongside the dismissed and unread flags further down.
    ''' </summary>
    <Column(Storage:="_fldDone", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDone As Boolean?
    ''' <summary>
    ''' A nullable priority number, as on calls.
    ''' </summary>
    <Column(Storage:="_fldPriority", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPriority As Integer?
    ''' <summary>
    ''' A company name stored on the event itself; changes to tblContact.fldCompanyName do not reach
    ''' it.
    ''' </summary>
    <Column(Storage:="_fldCompanyName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCompanyName As String
    ''' <summary>
    ''' The reminder date and activity list date are separate nullable DateTime columns.
    ''' </summary>
    <Column(Storage:="_fldReminderDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldReminderDate As Date?
    <Column(Storage:="_fldActivityListDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldActivityListDate As Date?
    ''' <summary>
    ''' A nullable employee number with no association.
    ''' </summary>
    <Column(Storage:="_fldEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmployeeID As Integer?
    ''' <summary>
    ''' fldEstimateQuarter is an integer, matching the four quarterly estimate columns on tblProject
    ''' by name only.
    ''' </summary>
    <Column(Storage:="_fldEstimateQuarter", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEstimateQuarter As Integer?
    ''' <summary>
    ''' The popup option and the snooze interval and units are three integers. Turning interval and
    ''' units into a time span is left to the reader.
    ''' </summary>
    <Column(Storage:="_fldPopupOption", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPopupOption As Integer?
    <Column(Storage:="_fldPopupSnoozeInterval", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPopupSnoozeInterval As Integer?
    <Column(Storage:="_fldPopupSnoozeUnits", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPopupSnoozeUnits As Integer?
    ''' <summary>
    ''' The completion and balloon display flags are three-state like the other Bit columns.
    ''' </summary>
    <Column(Storage:="_fldCompletedFromActivityList", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCompletedFromActivityList As Boolean?
    <Column(Storage:="_fldDisplayBalloonInEventManager", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDisplayBalloonInEventManager As Boolean?
    <Column(Storage:="_fldDismissed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDismissed As Boolean?
    ''' <summary>
    ''' Budget hours as Double?, the same type as tblProject.fldProjectBudgetHours.
    ''' </summary>
    <Column(Storage:="_fldBudgetHours", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBudgetHours As Double?
    <Column(Storage:="_fldUnread", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUnread As Boolean?
    ''' <summary>
    ''' A 255-character entry identifier string.
    ''' </summary>
    <Column(Storage:="_fldEntryID", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEntryID As String
    ''' <summary>
    ''' fldDate and fldTime are separate DateTime values, each carrying both parts.
    ''' </summary>
    <Column(Storage:="_fldDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDate As Date?
    <Column(Storage:="_fldTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTime As Date?
    ''' <summary>
    ''' A short description, next to the unlimited notes below.
    ''' </summary>
    <Column(Storage:="_fldDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDesc As String
    ''' <summary>
    ''' Event notes, NVarChar(MAX), read with every row.
    ''' </summary>
    <Column(Storage:="_fldEventNotes", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEventNotes As String
    ''' <summary>
    ''' fldID is a nullable integer unrelated to the identity key fldEventID; the mapping makes it
    ''' neither unique nor generated.
    ''' </summary>
    <Column(Storage:="_fldID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldID As Integer?
End Class

<Table(Name:="dbo.tblDocuments")> _
Partial Public Class tblDocument
    ''' <summary>
    ''' Identity key of the document row.
    ''' </summary>
    <Column(Storage:="_fldDocumentID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldDocumentID As Integer
    ''' <summary>
    ''' OtherKey of tblContact.tblDocuments, so it holds a tblContact fldContactID value. Nothing
    ''' here leaves the document out of every contact's set.
    ''' </summary>
    <Column(Storage:="_fldDocumentCompanyID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentCompanyID As Integer?
    ''' <summary>
    ''' Document notes without a length limit.
    ''' </summary>
    <Column(Storage:="_fldDocumentNote", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentNote As String
    ''' <summary>
    ''' A nullable project number with no association to tblProject.
    ''' </summary>
    <Column(Storage:="_fldDocumentProjectID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentProjectID As Integer?
    ''' <summary>
    ''' The file type is stored both as text here and as a number in fldDocumentFileTypeID further
    ''' down, with nothing tying them together.
    ''' </summary>
    <Column(Storage:="_fldDocumentFileType", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentFileType As String
    ''' <summary>
    ''' The accessed and modified dates are nullable and are not read from the file system by
    ''' anything here.
    ''' </summary>
    <Column(Storage:="_fldDocumentAccessedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentAccessedDate As Date?
    <Column(Storage:="_fldDocumentModifiedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentModifiedDate As Date?
    <Column(Storage:="_fldDocumentFileTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentFileTypeID As Integer?
    ''' <summary>
    ''' File name, extension, scan path and path are each capped at 255 characters. A longer path is
    ''' passed to the server untrimmed.
    ''' </summary>
    <Column(Storage:="_fldDocumentFileName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentFileName As String
    <Column(Storage:="_fldDocumentFileExtension", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentFileExtension As String
    ''' <summary>
    ''' The sent-to-time-card flag is three-state, as on notes and schedules.
    ''' </summary>
    <Column(Storage:="_fldSentToTimeCard", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSentToTimeCard As Boolean?
    <Column(Storage:="_fldDocumentScanPath", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentScanPath As String
    ''' <summary>
    ''' The action and archive dates are nullable DateTime columns.
    ''' </summary>
    <Column(Storage:="_fldDocumentActionDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentActionDate As Date?
    <Column(Storage:="_fldDocumentArchiveDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentArchiveDate As Date?
    ''' <summary>
    ''' The assigned staff number and the staff number further down are separate nullable integers.
    ''' </summary>
    <Column(Storage:="_fldDocumentAssignedStaffID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentAssignedStaffID As Integer?
    ''' <summary>
    ''' The document year is an integer, not derived from fldDocumentDate.
    ''' </summary>
    <Column(Storage:="_fldDocumentYear", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentYear As Integer?
    <Column(Storage:="_fldOutlookEntryID", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookEntryID As String
    ''' <summary>
    ''' A nullable document date.
    ''' </summary>
    <Column(Storage:="_fldDocumentDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentDate As Date?
    <Column(Storage:="_fldDocumentStaffID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentStaffID As Integer?
    ''' <summary>
    ''' A nullable delivery number with no association.
    ''' </summary>
    <Column(Storage:="_fldDocumentDeliveryID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentDeliveryID As Integer?
    ''' <summary>
    ''' A three-state private flag.
    ''' </summary>
    <Column(Storage:="_fldDocumentPrivate", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentPrivate As Boolean?
    <Column(Storage:="_fldDocumentPath", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentPath As String
    ''' <summary>
    ''' UploadDate has no fld prefix, so the column it names is UploadDate.
    ''' </summary>
    <Column(Storage:="_UploadDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property UploadDate As Date?
End Class

<Table(Name:="dbo.tblDocumentReviews")> _
Partial Public Class tblDocumentReview
    ''' <summary>
    ''' Identity key of the review row.
    ''' </summary>
    <Column(Storage:="_fldDocumentReviewID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldDocumentReviewID As Integer
    ''' <summary>
    ''' Review notes, unlimited in length.
    ''' </summary>
    <Column(Storage:="_fldNotes", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNotes As String
    ''' <summary>
    ''' Unlike tblCall.fldCompleted, this completion flag is nullable, so a new review holds
    ''' Nothing, not False.
    ''' </summary>
    <Column(Storage:="_fldCompleted", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCompleted As Boolean?
    ''' <summary>
    ''' A nullable priority.
    ''' </summary>
    <Column(Storage:="_fldPriority", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPriority As Integer?
    ''' <summary>
    ''' fldFrom is an integer here, while on tblCall the similar fldCallFrom is text.
    ''' </summary>
    <Column(Storage:="_fldFrom", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFrom As Integer?
    ''' <summary>
    ''' The activity list and popup settings are each an on flag, a unit integer and a value
    ''' integer.
    ''' </summary>
    <Column(Storage:="_fldActivityListOn", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldActivityListOn As Boolean?
    <Column(Storage:="_fldActivityListUnit", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldActivityListUnit As Integer?
    <Column(Storage:="_fldActivityListValue", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldActivityListValue As Integer?
    ''' <summary>
    ''' The popup on/unit/value triple, the same shape as the activity list triple above.
    ''' </summary>
    <Column(Storage:="_fldPopupOn", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPopupOn As Boolean?
    <Column(Storage:="_fldPopupUnit", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPopupUnit As Integer?
    <Column(Storage:="_fldPopupValue", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPopupValue As Integer?
    ''' <summary>
    ''' A three-state sent-to-time-card flag.
    ''' </summary>
    <Column(Storage:="_fldSentToTimeCard", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSentToTimeCard As Boolean?
    ''' <summary>
    ''' A nullable document number. No association loads the tblDocument, so the review and its
    ''' document are joined in queries.
    ''' </summary>
    <Column(Storage:="_fldDocumentID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentID As Integer?
    ''' <summary>
    ''' The reviewer's employee number, nullable and unassociated.
    ''' </summary>
    <Column(Storage:="_fldEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmployeeID As Integer?
    ''' <summary>
    ''' The review date and subject close the row.
    ''' </summary>
    <Column(Storage:="_fldDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDate As Date?
    <Column(Storage:="_fldSubject", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSubject As String
End Class

<Table(Name:="dbo.tblEmployees")> _
Partial Public Class tblEmployee
    ''' <summary>
    ''' Identity key, the OtherKey of both tblContact.tblEmployee and tblContact.tblEmployee1.
    ''' </summary>
    <Column(Storage:="_fldEmployeeID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldEmployeeID As Integer
    ''' <summary>
    ''' NVarChar(50), a narrower limit than the 255 used for names elsewhere. Nothing here trims to
    ''' 50, so a long value written through FullName or LastFirstName reaches the server untrimmed.
    ''' </summary>
    <Column(Storage:="_fldFirstName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFirstName As String
    ''' <summary>
    ''' Last name, also 50 characters; the LastFirstName setter can place a whole input string here.
    ''' </summary>
    <Column(Storage:="_fldLastName", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLastName As String
    ''' <summary>
    ''' Per-employee popup flags for to-dos, calls, schedules, reviews, projects, status and
    ''' estimates, each three-state.
    ''' </summary>
    <Column(Storage:="_fldEmpPopupTodo", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmpPopupTodo As Boolean?
    <Column(Storage:="_fldEmpPopupCall", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmpPopupCall As Boolean?
    <Column(Storage:="_fldEmpPopupSched", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmpPopupSched As Boolean?
    <Column(Storage:="_fldEmpPopupReview", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmpPopupReview As Boolean?
    <Column(Storage:="_fldEmpPopupProject", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmpPopupProject As Boolean?
    <Column(Storage:="_fldEmpPopupStatus", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmpPopupStatus As Boolean?
    <Column(Storage:="_fldEmpPopupEstimate", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmpPopupEstimate As Boolean?
    ''' <summary>
    ''' Balloon display flag, three-state.
    ''' </summary>
    <Column(Storage:="_fldDisplayBalloonsForNewEvents", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDisplayBalloonsForNewEvents As Boolean?
    ''' <summary>
    ''' Calls, schedule, project, records and billing flags follow, each a Boolean? where Nothing
    ''' differs from False.
    ''' </summary>
    <Column(Storage:="_fldCallsTimeCard", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCallsTimeCard As Boolean?
    <Column(Storage:="_fldCallsHistory", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCallsHistory As Boolean?
    <Column(Storage:="_fldScheduleTransfer", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleTransfer As Boolean?
    <Column(Storage:="_fldScheduleTimeCard", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleTimeCard As Boolean?
    ''' <summary>
    ''' The home phone, work phone, mobile, fax and pager are scattered among the flags; all are
    ''' 255-character strings.
    ''' </summary>
    <Column(Storage:="_fldHomePhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldHomePhone As String
    <Column(Storage:="_fldScheduleHistory", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleHistory As Boolean?
    <Column(Storage:="_fldProjectPostStatus", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectPostStatus As Boolean?
    <Column(Storage:="_fldProjectTimeCard", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectTimeCard As Boolean?
    <Column(Storage:="_fldProjectStatusHistory", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectStatusHistory As Boolean?
    <Column(Storage:="_fldProjectManage", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectManage As Boolean?
    <Column(Storage:="_fldWorkPhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWorkPhone As String
    <Column(Storage:="_fldProjectReports", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectReports As Boolean?
    <Column(Storage:="_fldProjectDelivery", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDelivery As Boolean?
    <Column(Storage:="_fldProjectList", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectList As Boolean?
    <Column(Storage:="_fldProjectEstimateProcessing", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimateProcessing As Boolean?
    <Column(Storage:="_fldBillingWIP", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillingWIP As Boolean?
    <Column(Storage:="_fldBillingInvoicing", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillingInvoicing As Boolean?
    <Column(Storage:="_fldBillingReceivables", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillingReceivables As Boolean?
    <Column(Storage:="_fldRecordsBox", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldRecordsBox As Boolean?
    <Column(Storage:="_fldRecordsManage", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldRecordsManage As Boolean?
    <Column(Storage:="_fldRecordsReports", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldRecordsReports As Boolean?
    <Column(Storage:="_fldMobilePhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldMobilePhone As String
    ''' <summary>
    ''' Shares its name with tblMyCompanyInfo's key, without an association.
    ''' </summary>
    <Column(Storage:="_fldCompanyID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCompanyID As Integer?
    ''' <summary>
    ''' For a NULL column, If emp.fldSuperAdmin Then skips its block. emp.fldSuperAdmin = False
    ''' gives Nothing in VB, which If also treats as false, so neither test passes.
    ''' </summary>
    <Column(Storage:="_fldSuperAdmin", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSuperAdmin As Boolean?
    <Column(Storage:="_fldSuperUser", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSuperUser As Boolean?
    ''' <summary>
    ''' Document flags, each three-state like the super admin flag.
    ''' </summary>
    <Column(Storage:="_fldDocumentCreate", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentCreate As Boolean?
    <Column(Storage:="_fldDocumentDelete", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentDelete As Boolean?
    <Column(Storage:="_fldDocumentDetails", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentDetails As Boolean?
    <Column(Storage:="_fldDocumentAdd", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentAdd As Boolean?
    <Column(Storage:="_fldDocumentCopyFile", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentCopyFile As Boolean?
    <Column(Storage:="_fldDocumentReports", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentReports As Boolean?
    <Column(Storage:="_fldFax", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFax As String
    ''' <summary>
    ''' The time sheet print interval is an integer; the two print options after it are flags.
    ''' </summary>
    <Column(Storage:="_fldTimeSheetPrintInterval", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeSheetPrintInterval As Integer?
    <Column(Storage:="_fldTimeSheetPrintGroupByProjects", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeSheetPrintGroupByProjects As Boolean?
    <Column(Storage:="_fldTimeSheetPrintSubTotalsByDate", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeSheetPrintSubTotalsByDate As Boolean?
    <Column(Storage:="_fldDocumentEmail", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentEmail As Boolean?
    <Column(Storage:="_fldDocumentTimeCard", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentTimeCard As Boolean?
    <Column(Storage:="_fldDocumentPostStatus", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentPostStatus As Boolean?
    <Column(Storage:="_fldDocumentManager", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentManager As Boolean?
    <Column(Storage:="_fldPager", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPager As String
    ''' <summary>
    ''' Money maps to Decimal?, an exact decimal with four places in storage.
    ''' </summary>
    <Column(Storage:="_fldEmployeeBurden", DbType:="Money", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmployeeBurden As Decimal?
    ''' <summary>
    ''' The show-tips flag and the schedule type number are per-employee settings.
    ''' </summary>
    <Column(Storage:="_fldShowTips", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldShowTips As Boolean?
    <Column(Storage:="_fldScheduleTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleTypeID As Integer?
    ''' <summary>
    ''' The imager width and height are integers. fldImagerAutoSize further down is also an integer,
    ''' not a flag.
    ''' </summary>
    <Column(Storage:="_fldImagerWidth", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldImagerWidth As Integer?
    <Column(Storage:="_fldImagerHeight", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldImagerHeight As Integer?
    <Column(Storage:="_fldImagerShowToolbar", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldImagerShowToolbar As Boolean?
    <Column(Storage:="_fldImagerAutoSize", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldImagerAutoSize As Integer?
    ''' <summary>
    ''' Default schedule duration in whole hours and minutes, the same pair of names as on
    ''' tblSchedule.
    ''' </summary>
    <Column(Storage:="_fldScheduleDurationHr", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleDurationHr As Integer?
    <Column(Storage:="_fldScheduleDurationMin", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleDurationMin As Integer?
    ''' <summary>
    ''' IP address stored as free text.
    ''' </summary>
    <Column(Storage:="_fldIPAddress", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldIPAddress As String
    ''' <summary>
    ''' The address lines, city, state and zip are strings. fldState is text here but an integer on
    ''' tblContact.
    ''' </summary>
    <Column(Storage:="_fldAddressLine1", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAddressLine1 As String
    <Column(Storage:="_fldScheduleMultiple", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleMultiple As Boolean?
    <Column(Storage:="_fldNotesTimeCard", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNotesTimeCard As Boolean?
    <Column(Storage:="_fldBillingReports", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillingReports As Boolean?
    ''' <summary>
    ''' The staff number is text, so leading zeros survive.
    ''' </summary>
    <Column(Storage:="_fldStaffNumber", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStaffNumber As String
    ''' <summary>
    ''' A flag next to a list of summary display flags further down.
    ''' </summary>
    <Column(Storage:="_fldTimeCardInsertLongWorkCodeDescription", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardInsertLongWorkCodeDescription As Boolean?
    <Column(Storage:="_fldContactReports", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactReports As Boolean?
    <Column(Storage:="_fldActivityListManager", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldActivityListManager As Boolean?
    ''' <summary>
    ''' fldQBListID, fldQBEditSequence, fldQBDirty and fldQBErrorDescription repeat the tblContact
    ''' set for employees.
    ''' </summary>
    <Column(Storage:="_fldQBListID", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBListID As String
    <Column(Storage:="_fldQBEditSequence", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBEditSequence As String
    <Column(Storage:="_fldAddressLine2", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAddressLine2 As String
    <Column(Storage:="_fldQBDirty", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBDirty As Boolean?
    ''' <summary>
    ''' A three-state subcontractor flag.
    ''' </summary>
    <Column(Storage:="_fldSubContractor", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSubContractor As Boolean?
    <Column(Storage:="_fldQBErrorDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBErrorDescription As String
    ''' <summary>
    ''' The preferred location is an integer, with no association to valTblLocation.
    ''' </summary>
    <Column(Storage:="_fldPreferredLocation", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPreferredLocation As Integer?
    ''' <summary>
    ''' The beginning balance is Money, an exact Decimal?, the same as
    ''' tblContact.fldBeginningBalance.
    ''' </summary>
    <Column(Storage:="_fldBeginningBalance", DbType:="Money", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBeginningBalance As Decimal?
    <Column(Storage:="_fldScheduleReports", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleReports As Boolean?
    ''' <summary>
    ''' The Allow...ToTC flags for project, status, review, to-do, call and schedule are scattered
    ''' through the class; each is three-state.
    ''' </summary>
    <Column(Storage:="_fldAllowProjectToTC", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAllowProjectToTC As Boolean?
    <Column(Storage:="_fldAllowStatusToTC", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAllowStatusToTC As Boolean?
    ''' <summary>
    ''' A 255-character audit string filled only by callers.
    ''' </summary>
    <Column(Storage:="_fldAudit", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAudit As String
    <Column(Storage:="_fldCity", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCity As String
    ''' <summary>
    ''' A nullable portal user number.
    ''' </summary>
    <Column(Storage:="_fldPortalUserID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPortalUserID As Integer?
    ''' <summary>
    ''' Default work code numbers for to-dos, calls and appointments. They hold valTblWorkCode key
    ''' values, with no association.
    ''' </summary>
    <Column(Storage:="_fldDefaultToDoWorkCodeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDefaultToDoWorkCodeID As Integer?
    <Column(Storage:="_fldDefaultCallWorkCodeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDefaultCallWorkCodeID As Integer?
    <Column(Storage:="_fldDefaultApptWorkCodeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDefaultApptWorkCodeID As Integer?
    ''' <summary>
    ''' The first of the fldTimeCardSummaryList display flags; the rest are further down.
    ''' </summary>
    <Column(Storage:="_fldTimeCardSummaryListShowStatus", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSummaryListShowStatus As Boolean?
    <Column(Storage:="_fldContactFinancialInfo", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactFinancialInfo As Boolean?
    <Column(Storage:="_fldDocumentReviewManager", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentReviewManager As Boolean?
    <Column(Storage:="_fldAllowReviewToTC", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAllowReviewToTC As Boolean?
    ''' <summary>
    ''' fldState is text on employees.
    ''' </summary>
    <Column(Storage:="_fldState", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldState As String
    ''' <summary>
    ''' Sync options for contacts, calls, to-dos, schedule and email, each three-state.
    ''' </summary>
    <Column(Storage:="_fldOutlookSyncContacts", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookSyncContacts As Boolean?
    <Column(Storage:="_fldOutlookSyncCalls", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookSyncCalls As Boolean?
    <Column(Storage:="_fldOutlookSyncToDos", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookSyncToDos As Boolean?
    <Column(Storage:="_fldOutlookSyncSchedule", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookSyncSchedule As Boolean?
    <Column(Storage:="_fldOutlookSyncContactsAccountManager", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookSyncContactsAccountManager As Boolean?
    <Column(Storage:="_fldOutlookSyncScheduleCompleted", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookSyncScheduleCompleted As Boolean?
    <Column(Storage:="_fldOutlookSyncCallsCompleted", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookSyncCallsCompleted As Boolean?
    <Column(Storage:="_fldOutlookSyncToDosCompleted", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookSyncToDosCompleted As Boolean?
    <Column(Storage:="_fldOutlookSyncEmail", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookSyncEmail As Boolean?
    <Column(Storage:="_fldOutlookSyncAutoEnabled", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookSyncAutoEnabled As Boolean?
    ''' <summary>
    ''' Zip code as text.
    ''' </summary>
    <Column(Storage:="_fldZip", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldZip As String
    ''' <summary>
    ''' The sync interval is an integer whose unit is not declared in the mapping.
    ''' </summary>
    <Column(Storage:="_fldOutlookSyncInterval", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookSyncInterval As Integer?
    <Column(Storage:="_fldOutlookSyncTo", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookSyncTo As Boolean?
    <Column(Storage:="_fldOutlookSyncFrom", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookSyncFrom As Boolean?
    <Column(Storage:="_fldOutlookSyncCategories", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookSyncCategories As Boolean?
    ''' <summary>
    ''' The computer name is free text.
    ''' </summary>
    <Column(Storage:="_fldComputerName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldComputerName As String
    ''' <summary>
    ''' The salary, always-connect, owner, officer and statutory flags are each three-state.
    ''' </summary>
    <Column(Storage:="_fldIsSalary", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldIsSalary As Boolean?
    <Column(Storage:="_fldAlwaysConnectToQuickBooks", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAlwaysConnectToQuickBooks As Boolean?
    <Column(Storage:="_fldOwner", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOwner As Boolean?
    <Column(Storage:="_fldOfficer", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOfficer As Boolean?
    <Column(Storage:="_fldStatutory", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStatutory As Boolean?
    ''' <summary>
    ''' The login name is a plain string; the mapping makes it neither unique nor required.
    ''' </summary>
    <Column(Storage:="_fldLoginName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLoginName As String
    <Column(Storage:="_fldSocialSecurityNum", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSocialSecurityNum As String
    ''' <summary>
    ''' The birth date and hire date are nullable dates, with the usual SQL datetime range limits.
    ''' </summary>
    <Column(Storage:="_fldBirthdate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBirthdate As Date?
    ''' <summary>
    ''' Employee notes without a length limit.
    ''' </summary>
    <Column(Storage:="_fldEmployeeNotes", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmployeeNotes As String
    <Column(Storage:="_fldEmployeeHireDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmployeeHireDate As Date?
    <Column(Storage:="_fldPassword", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPassword As String
    ''' <summary>
    ''' Timekeeper and billing manager flags. tblContact.fldBillingManagerID points to an employee
    ''' whether or not this flag is set.
    ''' </summary>
    <Column(Storage:="_fldTimeKeeper", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeKeeper As Boolean?
    <Column(Storage:="_fldBillingManager", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillingManager As Boolean?
    ''' <summary>
    ''' The last review date, spouse name and spouse phone are plain nullable columns.
    ''' </summary>
    <Column(Storage:="_fldEmployeeLastReview", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmployeeLastReview As Date?
    <Column(Storage:="_fldEmployeeSpouseName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmployeeSpouseName As String
    <Column(Storage:="_fldEmployeeSpouseWorkPhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmployeeSpouseWorkPhone As String
    ''' <summary>
    ''' The appointment manager, private contacts and logged-in flags are three-state.
    ''' </summary>
    <Column(Storage:="_fldAppointmentManager", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAppointmentManager As Boolean?
    <Column(Storage:="_fldAllowPrivateContacts", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAllowPrivateContacts As Boolean?
    <Column(Storage:="_fldCurrentlyLoggedIn", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCurrentlyLoggedIn As Boolean?
    ''' <summary>
    ''' A nullable date last employed, independent of fldCurrent.
    ''' </summary>
    <Column(Storage:="_fldDateLastEmployed", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDateLastEmployed As Date?
    <Column(Storage:="_fldEmpPopupEmail", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmpPopupEmail As Boolean?
    ''' <summary>
    ''' The current flag here works like tblContact.fldCurrent.
    ''' </summary>
    <Column(Storage:="_fldCurrent", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCurrent As Boolean?
    ''' <summary>
    ''' The phone extension is an integer here, while tblContact.fldWorkExtension is text.
    ''' </summary>
    <Column(Storage:="_fldPhoneExt", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPhoneExt As Integer?
    <Column(Storage:="_fldProjectManager", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectManager As Boolean?
    <Column(Storage:="_fldRecordsManager", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldRecordsManager As Boolean?
    ''' <summary>
    ''' More summary list display flags, each three-state.
    ''' </summary>
    <Column(Storage:="_fldTimeCardSummaryListShowProject", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSummaryListShowProject As Boolean?
    <Column(Storage:="_fldTimeCardSummaryListShowWorkCode", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSummaryListShowWorkCode As Boolean?
    <Column(Storage:="_fldTimeCardSummaryListShowWorkCodeDescription", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSummaryListShowWorkCodeDescription As Boolean?
    <Column(Storage:="_fldTimeCardSummaryListShowStartEndTimes", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSummaryListShowStartEndTimes As Boolean?
    <Column(Storage:="_fldTimeCardSummaryListShowBillableTime", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSummaryListShowBillableTime As Boolean?
    <Column(Storage:="_fldTimeCardSummaryListShowNotes", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSummaryListShowNotes As Boolean?
    ''' <summary>
    ''' A three-state attorney flag.
    ''' </summary>
    <Column(Storage:="_fldAttorney", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAttorney As Boolean?
    ''' <summary>
    ''' Initials allow 255 characters.
    ''' </summary>
    <Column(Storage:="_fldInitials", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInitials As String
    ''' <summary>
    ''' A Double sort key allows a value such as 1.5 between 1 and 2.
    ''' </summary>
    <Column(Storage:="_fldSortOrder", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSortOrder As Double?
    <Column(Storage:="_fldTimeCardSummaryListShowAcctNumber", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSummaryListShowAcctNumber As Boolean?
    <Column(Storage:="_fldAllowToDoToTC", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAllowToDoToTC As Boolean?
    <Column(Storage:="_fldAllowCallToTC", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAllowCallToTC As Boolean?
    <Column(Storage:="_fldAllowScheduleToTC", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAllowScheduleToTC As Boolean?
    ''' <summary>
    ''' Image maps to System.Data.Linq.Binary, which cannot be changed in place; a new Binary must
    ''' be assigned to change the picture. SQL Server cannot compare image values with =, and
    ''' UpdateCheck.Never keeps this column out of WHERE clauses.
    ''' </summary>
    <Column(Storage:="_fldSignatureGraphic", DbType:="Image", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSignatureGraphic As Global.System.Data.Linq.Binary
    ''' <summary>
    ''' The admin flag is separate from fldSuperAdmin and fldSuperUser.
    ''' </summary>
    <Column(Storage:="_fldAdmin", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAdmin As Boolean?
    ''' <summary>
    ''' Signature text without a length limit.
    ''' </summary>
    <Column(Storage:="_fldSignatureText", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSignatureText As String
    ''' <summary>
    ''' Default tab and storage initial location are nullable integers.
    ''' </summary>
    <Column(Storage:="_fldDefaultTab", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDefaultTab As Integer?
    <Column(Storage:="_fldStorageInitialLocation", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStorageInitialLocation As Integer?
    ''' <summary>
    ''' Expand flags for notes and combos in the summary list.
    ''' </summary>
    <Column(Storage:="_fldTimeCardSummaryListExpandNotes", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSummaryListExpandNotes As Boolean?
    <Column(Storage:="_fldTimeCardSummaryListExpandCombos", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSummaryListExpandCombos As Boolean?
    ''' <summary>
    ''' A default work code number with no association.
    ''' </summary>
    <Column(Storage:="_fldEmployeeWCDefaultID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmployeeWCDefaultID As Integer?
    <Column(Storage:="_fldTimeCardSummaryListPopulateTime", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSummaryListPopulateTime As Boolean?
    <Column(Storage:="_fldTimeCardSummaryListShowDate", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSummaryListShowDate As Boolean?
    <Column(Storage:="_fldTimeCardSummaryListShowRate", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSummaryListShowRate As Boolean?
    ''' <summary>
    ''' A three-state account manager flag.
    ''' </summary>
    <Column(Storage:="_fldPalmPilotAccountManagerFlag", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPalmPilotAccountManagerFlag As Boolean?
    ''' <summary>
    ''' A three-state automatic login flag.
    ''' </summary>
    <Column(Storage:="_fldLoginAutomatically", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLoginAutomatically As Boolean?
    ''' <summary>
    ''' Middle initial allows 255 characters, as on tblContact.
    ''' </summary>
    <Column(Storage:="_fldMiddleInitial", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldMiddleInitial As String
    ''' <summary>
    ''' Add, Edit and Del flags come in threes for contacts, alt rows, personal data, notes, to-dos,
    ''' calls, schedule, project and records, each a Boolean?.
    ''' </summary>
    <Column(Storage:="_fldContactAdd", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactAdd As Boolean?
    <Column(Storage:="_fldContactEdit", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactEdit As Boolean?
    <Column(Storage:="_fldContactDel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactDel As Boolean?
    <Column(Storage:="_fldAltAdd", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAltAdd As Boolean?
    <Column(Storage:="_fldAltEdit", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAltEdit As Boolean?
    <Column(Storage:="_fldAltDel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAltDel As Boolean?
    <Column(Storage:="_fldPersonalAdd", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPersonalAdd As Boolean?
    <Column(Storage:="_fldPersonalEdit", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPersonalEdit As Boolean?
    <Column(Storage:="_fldPersonalDel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPersonalDel As Boolean?
    ''' <summary>
    ''' fldLinkAdd and fldLinkDel have no Edit partner.
    ''' </summary>
    <Column(Storage:="_fldLinkAdd", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLinkAdd As Boolean?
    <Column(Storage:="_fldLinkDel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLinkDel As Boolean?
    <Column(Storage:="_fldNotesAdd", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNotesAdd As Boolean?
    <Column(Storage:="_fldNotesEdit", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNotesEdit As Boolean?
    <Column(Storage:="_fldNotesDel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNotesDel As Boolean?
    <Column(Storage:="_fldToDosAdd", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDosAdd As Boolean?
    <Column(Storage:="_fldToDosEdit", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDosEdit As Boolean?
    <Column(Storage:="_fldToDosDel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDosDel As Boolean?
    ''' <summary>
    ''' fldTitle sits between the to-do and call flags; order has no effect on the mapping.
    ''' </summary>
    <Column(Storage:="_fldTitle", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTitle As String
    <Column(Storage:="_fldCallsAdd", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCallsAdd As Boolean?
    <Column(Storage:="_fldCallsEdit", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCallsEdit As Boolean?
    <Column(Storage:="_fldCallsDel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCallsDel As Boolean?
    <Column(Storage:="_fldScheduleAdd", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleAdd As Boolean?
    <Column(Storage:="_fldScheduleEdit", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleEdit As Boolean?
    <Column(Storage:="_fldScheduleDel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleDel As Boolean?
    <Column(Storage:="_fldProjectAdd", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectAdd As Boolean?
    <Column(Storage:="_fldProjectEdit", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEdit As Boolean?
    <Column(Storage:="_fldProjectDel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDel As Boolean?
    <Column(Storage:="_fldRecordsAdd", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldRecordsAdd As Boolean?
    ''' <summary>
    ''' The email address sits between the records flags.
    ''' </summary>
    <Column(Storage:="_fldEmailAddress", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmailAddress As String
    <Column(Storage:="_fldRecordsEdit", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldRecordsEdit As Boolean?
    <Column(Storage:="_fldRecordsDel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldRecordsDel As Boolean?
    ''' <summary>
    ''' The general fldAllowAdd, fldAllowEdit and fldAllowDel flags are separate from the per-area
    ''' triples above.
    ''' </summary>
    <Column(Storage:="_fldAllowAdd", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAllowAdd As Boolean?
    <Column(Storage:="_fldAllowEdit", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAllowEdit As Boolean?
    <Column(Storage:="_fldAllowDel", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAllowDel As Boolean?
    ''' <summary>
    ''' Client services and notes history flags.
    ''' </summary>
    <Column(Storage:="_fldContactClientServices", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactClientServices As Boolean?
    <Column(Storage:="_fldNotesHistory", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNotesHistory As Boolean?
    ''' <summary>
    ''' Transfer, time card and history flags for to-dos, then fldCallsTransfer, which ends the
    ''' class.
    ''' </summary>
    <Column(Storage:="_fldToDosTransfer", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDosTransfer As Boolean?
    <Column(Storage:="_fldToDosTimeCard", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDosTimeCard As Boolean?
    <Column(Storage:="_fldToDosHistory", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDosHistory As Boolean?
    <Column(Storage:="_fldCallsTransfer", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCallsTransfer As Boolean?
End Class

<Table(Name:="dbo.tblEmployeeBillingRates")> _
Partial Public Class tblEmployeeBillingRate
    ''' <summary>
    ''' Identity key of each billing rate row.
    ''' </summary>
    <Column(Storage:="_fldEmployeeBillingRateID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldEmployeeBillingRateID As Integer
    ''' <summary>
    ''' Nothing in the mapping stops two rows with the same work code and employee, so a lookup by
    ''' that pair may find zero, one or several.
    ''' </summary>
    <Column(Storage:="_fldBillingRateWorkCodeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillingRateWorkCodeID As Integer?
    <Column(Storage:="_fldBillingRateEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillingRateEmployeeID As Integer?
    ''' <summary>
    ''' The rate is Double?. With hours as Double, 1.5 * 120.0 gives 180.0, but fractional rates
    ''' carry binary rounding.
    ''' </summary>
    <Column(Storage:="_fldStaffRate", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStaffRate As Double?
End Class

<Table(Name:="dbo.tblFamilyInfos")> _
Partial Public Class tblFamilyInfo
    ''' <summary>
    ''' Identity key of the tblFamilyInfo row.
    ''' </summary>
    <Column(Storage:="_fldFamilyInfoID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldFamilyInfoID As Integer
    ''' <summary>
    ''' OtherKey of tblContact.tblFamilyInfos. Nothing excludes the row from every contact's set.
    ''' </summary>
    <Column(Storage:="_fldContactID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactID As Integer?
    ''' <summary>
    ''' Names and phones are 255-character strings; the extension is text, unlike
    ''' tblEmployee.fldPhoneExt.
    ''' </summary>
    <Column(Storage:="_fldFirstName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFirstName As String
    <Column(Storage:="_fldLastName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLastName As String
    <Column(Storage:="_fldHomePhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldHomePhone As String
    <Column(Storage:="_fldWorkPhone", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWorkPhone As String
    <Column(Storage:="_fldWorkPhoneExt", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWorkPhoneExt As String
    ''' <summary>
    ''' The mobile number is named fldMobileNumber here, unlike fldMobile or fldMobilePhone on other
    ''' tables.
    ''' </summary>
    <Column(Storage:="_fldMobileNumber", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldMobileNumber As String
End Class

<Table(Name:="dbo.tblFormLetters")> _
Partial Public Class tblFormLetter
    ''' <summary>
    ''' Identity key of the form letter.
    ''' </summary>
    <Column(Storage:="_fldFormLetterID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldFormLetterID As Integer
    ''' <summary>
    ''' The font size is an integer and the font type a name string.
    ''' </summary>
    <Column(Storage:="_fldFormLetterFontSize", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFormLetterFontSize As Integer?
    <Column(Storage:="_fldFormLetterFontType", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFormLetterFontType As String
    ''' <summary>
    ''' Signature text, unlimited like the body further down.
    ''' </summary>
    <Column(Storage:="_fldFormLetterSignature", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFormLetterSignature As String
    ''' <summary>
    ''' Letterhead, graphic and staff signature flags, each three-state.
    ''' </summary>
    <Column(Storage:="_fldFormLetterPrintOnLetterhead", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFormLetterPrintOnLetterhead As Boolean?
    <Column(Storage:="_fldFormLetterUseLetterheadGraphic", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFormLetterUseLetterheadGraphic As Boolean?
    ''' <summary>
    ''' The letter type is text, not a code number.
    ''' </summary>
    <Column(Storage:="_fldFormLetterType", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFormLetterType As String
    <Column(Storage:="_fldFormLetterUseStaffSignatures", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFormLetterUseStaffSignatures As Boolean?
    ''' <summary>
    ''' A 255-character title.
    ''' </summary>
    <Column(Storage:="_fldFormLetterTitle", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFormLetterTitle As String
    ''' <summary>
    ''' Body text, NVarChar(MAX), read in full with every row.
    ''' </summary>
    <Column(Storage:="_fldFormLetterBody", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFormLetterBody As String
    ''' <summary>
    ''' The closing is capped at 255, unlike the body.
    ''' </summary>
    <Column(Storage:="_fldFormLetterClosing", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFormLetterClosing As String
End Class

<Table(Name:="dbo.tblInvoice")> _
Partial Public Class tblInvoice
    ''' <summary>
    ''' Identity key; the ThisKey of tblInvoice.tblTimeCards, matched against
    ''' tblTimeCard.fldTimeCardInvoiceID. A new invoice has 0 here until SubmitChanges.
    ''' </summary>
    <Column(Storage:="_fldInvoiceID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldInvoiceID As Integer
    ''' <summary>
    ''' OtherKey of tblContact.tblInvoices. An invoice with Nothing here appears in no contact's
    ''' set.
    ''' </summary>
    <Column(Storage:="_fldInvoiceContactID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceContactID As Integer?
    ''' <summary>
    ''' A three-state reconciled flag.
    ''' </summary>
    <Column(Storage:="_fldInvoiceReconciled", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceReconciled As Boolean?
    ''' <summary>
    ''' Amounts are Double?: 0.1 + 0.2 gives 0.30000000000000004, so comparing sums to a stored
    ''' amount should allow a tolerance.
    ''' </summary>
    <Column(Storage:="_fldInvoiceSummaryAmount", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceSummaryAmount As Double?
    <Column(Storage:="_fldInvoiceAmount", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceAmount As Double?
    ''' <summary>
    ''' Two type integers, fldInvoiceTypeID and fldInvoiceTypeNewID, as on tblContact.
    ''' </summary>
    <Column(Storage:="_fldInvoiceTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceTypeID As Integer?
    <Column(Storage:="_fldInvoiceTypeNewID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceTypeNewID As Integer?
    ''' <summary>
    ''' The print-invoice-number flag is per invoice; tblContact and tblMyCompanyInfo hold their
    ''' own.
    ''' </summary>
    <Column(Storage:="_fldInvoicePrintInvoiceNumber", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintInvoiceNumber As Boolean?
    ''' <summary>
    ''' A heading include flag plus the heading and description texts.
    ''' </summary>
    <Column(Storage:="_fldInvoiceIncludeBillingHeading", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceIncludeBillingHeading As Boolean?
    <Column(Storage:="_fldInvoiceBillingHeading", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceBillingHeading As String
    <Column(Storage:="_fldInvoiceBillingDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceBillingDesc As String
    ''' <summary>
    ''' A closing include flag and the closing text.
    ''' </summary>
    <Column(Storage:="_fldInvoiceIncludeBillingClosing", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceIncludeBillingClosing As Boolean?
    <Column(Storage:="_fldInvoiceBillingClosing", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceBillingClosing As String
    ''' <summary>
    ''' A three-state to-be-printed flag.
    ''' </summary>
    <Column(Storage:="_fldInvoiceToBePrinted", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceToBePrinted As Boolean?
    ''' <summary>
    ''' The company name and address columns are stored on the invoice. Nothing here keeps them in
    ''' step with the contact.
    ''' </summary>
    <Column(Storage:="_fldInvoiceCompanyName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceCompanyName As String
    <Column(Storage:="_fldInvoiceCompanyAddressLine1", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceCompanyAddressLine1 As String
    <Column(Storage:="_fldInvoiceCompanyAddressLine2", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceCompanyAddressLine2 As String
    <Column(Storage:="_fldInvoiceCompanyCity", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceCompanyCity As String
    <Column(Storage:="_fldInvoiceCompanyState", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceCompanyState As String
    ''' <summary>
    ''' Spelled fldInvoicecompanyZip with a lower-case c; the column is named the same way.
    ''' </summary>
    <Column(Storage:="_fldInvoicecompanyZip", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicecompanyZip As String
    ''' <summary>
    ''' A billing address string, copied by name only from tblContact.fldInvoiceBillingAddress.
    ''' </summary>
    <Column(Storage:="_fldInvoiceBillingAddress", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceBillingAddress As String
    ''' <summary>
    ''' ThisKey of tblInvoice.valTblInvoiceStatus. Writing this number does not refresh an already
    ''' loaded status reference.
    ''' </summary>
    <Column(Storage:="_fldInvoiceStatusID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceStatusID As Integer?
    ''' <summary>
    ''' A three-state letterhead flag.
    ''' </summary>
    <Column(Storage:="_fldInvoicePrintOnLetterhead", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintOnLetterhead As Boolean?
    ''' <summary>
    ''' A 255-character total line description.
    ''' </summary>
    <Column(Storage:="_fldInvoiceTotalLineDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceTotalLineDescription As String
    ''' <summary>
    ''' Spelled fldinvoiceBalance with a lower-case i; a Double? balance.
    ''' </summary>
    <Column(Storage:="_fldinvoiceBalance", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldinvoiceBalance As Double?
    ''' <summary>
    ''' A three-state select-for-payment flag.
    ''' </summary>
    <Column(Storage:="_fldInvoiceSelectForPayment", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceSelectForPayment As Boolean?
    ''' <summary>
    ''' The discount description and the Double? discount amount.
    ''' </summary>
    <Column(Storage:="_fldInvoiceDiscountDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDiscountDesc As String
    <Column(Storage:="_fldInvoiceDiscount", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDiscount As Double?
    ''' <summary>
    ''' The include-expense, subtotal, aging and previous balance flags are three-state.
    ''' </summary>
    <Column(Storage:="_fldInvoiceIncludeExpense", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceIncludeExpense As Boolean?
    <Column(Storage:="_fldInvoiceShowSubtotal", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceShowSubtotal As Boolean?
    <Column(Storage:="_fldInvoicePrintAging", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintAging As Boolean?
    <Column(Storage:="_fldInvoicePrintPrevBalancePayment", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintPrevBalancePayment As Boolean?
    ''' <summary>
    ''' Three label texts for previous balance, payment and total balance due.
    ''' </summary>
    <Column(Storage:="_fldInvoiceLblPreviousBalanceDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceLblPreviousBalanceDesc As String
    <Column(Storage:="_fldInvoiceLblPaymentDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceLblPaymentDesc As String
    <Column(Storage:="_fldInvoiceLblTotalBalanceDueDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceLblTotalBalanceDueDesc As String
    ''' <summary>
    ''' Line and double underline flags.
    ''' </summary>
    <Column(Storage:="_fldInvoiceIncludeLine", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceIncludeLine As Boolean?
    <Column(Storage:="_fldInvoiceDblUnderline", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDblUnderline As Boolean?
    ''' <summary>
    ''' The invoice font name and integer size.
    ''' </summary>
    <Column(Storage:="_fldInvoiceFontType", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceFontType As String
    <Column(Storage:="_fldInvoiceFontSize", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceFontSize As Integer?
    ''' <summary>
    ''' Spelled fldInvoiceSupressPennies, with one p in Supress.
    ''' </summary>
    <Column(Storage:="_fldInvoiceSupressPennies", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceSupressPennies As Boolean?
    ''' <summary>
    ''' An expense override amount as Double? and its description.
    ''' </summary>
    <Column(Storage:="_fldInvoiceExpenseOverrideAmount", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceExpenseOverrideAmount As Double?
    <Column(Storage:="_fldInvoiceExpenseOverrideDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceExpenseOverrideDesc As String
    ''' <summary>
    ''' Date-sorted hide flags for hours, staff and, further down, rate.
    ''' </summary>
    <Column(Storage:="_fldDateSortedHideHours", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDateSortedHideHours As Boolean?
    <Column(Storage:="_fldDateSortedHideStaff", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDateSortedHideStaff As Boolean?
    ''' <summary>
    ''' fldExpenseOverride is an integer, next to the override amount and description above.
    ''' </summary>
    <Column(Storage:="_fldExpenseOverride", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldExpenseOverride As Integer?
    ''' <summary>
    ''' A GL account number of the kind valTblGLAccount keys, with no association.
    ''' </summary>
    <Column(Storage:="_fldInvoiceGLID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceGLID As Integer?
    ''' <summary>
    ''' A three-state letterhead graphic flag.
    ''' </summary>
    <Column(Storage:="_fldInvoiceUseLetterheadGraphic", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceUseLetterheadGraphic As Boolean?
    ''' <summary>
    ''' Spelled fldinvoiceZeroAmountDesc with a lower-case i, like its tblContact counterpart.
    ''' </summary>
    <Column(Storage:="_fldinvoiceZeroAmountDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldinvoiceZeroAmountDesc As String
    ''' <summary>
    ''' A Double? balance total, independent of fldinvoiceBalance.
    ''' </summary>
    <Column(Storage:="_fldInvoiceBalanceTotal", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceBalanceTotal As Double?
    ''' <summary>
    ''' Three print default flags copied by name from tblContact.
    ''' </summary>
    <Column(Storage:="_fldInvoiceDefaultPrintHours", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrintHours As Boolean?
    <Column(Storage:="_fldInvoiceDefaultPrintRates", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrintRates As Boolean?
    <Column(Storage:="_fldInvoiceDefaultPrintColumns", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrintColumns As Boolean?
    <Column(Storage:="_fldDateSortedHideRate", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDateSortedHideRate As Boolean?
    ''' <summary>
    ''' Show rates and underline total flags.
    ''' </summary>
    <Column(Storage:="_fldLetterShowRates", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLetterShowRates As Boolean?
    <Column(Storage:="_fldInvoiceUnderlineTotal", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceUnderlineTotal As Boolean?
    ''' <summary>
    ''' The expense total line description.
    ''' </summary>
    <Column(Storage:="_fldInvoiceTotalLineDescriptionExp", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceTotalLineDescriptionExp As String
    ''' <summary>
    ''' A three-state long work codes default flag.
    ''' </summary>
    <Column(Storage:="_fldInvoiceDefaultLongWorkCodes", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultLongWorkCodes As Boolean?
    ''' <summary>
    ''' NVarChar here, while the fldInvoiceDefaultLevelofDetail columns elsewhere are integers.
    ''' </summary>
    <Column(Storage:="_fldInvoiceLevelofDetail", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceLevelofDetail As String
    ''' <summary>
    ''' The late charge columns mirror tblContact's: has-charge flag, type, rate, fee, enable and
    ''' description.
    ''' </summary>
    <Column(Storage:="_fldHasLateCharge", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldHasLateCharge As Boolean?
    <Column(Storage:="_fldLateChargeType", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLateChargeType As Integer?
    ''' <summary>
    ''' The interest rate and flat fee are Double?; arithmetic with an unset one gives Nothing in
    ''' VB.
    ''' </summary>
    <Column(Storage:="_fldLateChargeInterestRate", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLateChargeInterestRate As Double?
    <Column(Storage:="_fldLateChargeFlatFee", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLateChargeFlatFee As Double?
    <Column(Storage:="_fldLateChargeEnable", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLateChargeEnable As Boolean?
    <Column(Storage:="_fldLateChargeDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLateChargeDescription As String
    ''' <summary>
    ''' Email default flag and format integer.
    ''' </summary>
    <Column(Storage:="_fldInvoiceDefaultToBeEmailed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultToBeEmailed As Boolean?
    <Column(Storage:="_fldInvoiceDefaultEmailFormat", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultEmailFormat As Integer?
    ''' <summary>
    ''' Print notes, inline expenses and print work codes flags.
    ''' </summary>
    <Column(Storage:="_fldInvoicePrintTimeCardNotes", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintTimeCardNotes As Boolean?
    <Column(Storage:="_fldInvoiceInlineExpenses", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceInlineExpenses As Boolean?
    <Column(Storage:="_fldInvoicePrintWorkCodes", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintWorkCodes As Boolean?
    ''' <summary>
    ''' Net days is a nullable integer count.
    ''' </summary>
    <Column(Storage:="_fldInvoiceNetDays", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceNetDays As Integer?
    ''' <summary>
    ''' fldAddedToQB, fldQBID and fldQBHide follow the same pattern as on tblPayment.
    ''' </summary>
    <Column(Storage:="_fldAddedToQB", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAddedToQB As Boolean?
    <Column(Storage:="_fldQBID", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBID As String
    <Column(Storage:="_fldQBHide", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBHide As Boolean?
    ''' <summary>
    ''' A three-state print amounts flag.
    ''' </summary>
    <Column(Storage:="_fldInvoicePrintAmounts", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintAmounts As Boolean?
    ''' <summary>
    ''' A nullable project number, not associated with tblProject.
    ''' </summary>
    <Column(Storage:="_fldInvoiceProjectID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceProjectID As Integer?
    ''' <summary>
    ''' A 255-character fldQBErrorDescription string.
    ''' </summary>
    <Column(Storage:="_fldQBErrorDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBErrorDescription As String
    ''' <summary>
    ''' A nullable DateTime. The mapping does not fill it with the current time.
    ''' </summary>
    <Column(Storage:="_fldInvoiceNowDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceNowDate As Date?
    ''' <summary>
    ''' A three-state hide-zero-time-cards flag.
    ''' </summary>
    <Column(Storage:="_fldInvoiceHideZeroTimeCards", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceHideZeroTimeCards As Boolean?
    ''' <summary>
    ''' Audit text filled only by callers.
    ''' </summary>
    <Column(Storage:="_fldAudit", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAudit As String
    ''' <summary>
    ''' An apply amount as Double?.
    ''' </summary>
    <Column(Storage:="_fldApplyAmount", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldApplyAmount As Double?
    ''' <summary>
    ''' Expense notes and print expense flags.
    ''' </summary>
    <Column(Storage:="_fldInvoiceIncludeExpenseNotes", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceIncludeExpenseNotes As Boolean?
    <Column(Storage:="_fldInvoicePrintExpense", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintExpense As Boolean?
    ''' <summary>
    ''' A 255-character class list id string.
    ''' </summary>
    <Column(Storage:="_fldQBInvoiceClassListID", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBInvoiceClassListID As String
    ''' <summary>
    ''' The invoice number is an integer separate from the identity key. The mapping neither
    ''' generates it nor enforces uniqueness.
    ''' </summary>
    <Column(Storage:="_fldInvoiceNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceNumber As Integer?
    ''' <summary>
    ''' The invoice date is nullable, so an unsaved invoice may carry Nothing.
    ''' </summary>
    <Column(Storage:="_fldInvoiceDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDate As Date?
End Class

<Table(Name:="dbo.tblInvoiceWorkCodeDescription")> _
Partial Public Class tblInvoiceWorkCodeDescription
    ''' <summary>
    ''' The identity key is named fldID here, not fldInvoiceWorkCodeDescriptionID.
    ''' </summary>
    <Column(Storage:="_fldID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldID As Integer
    ''' <summary>
    ''' The invoice number this row belongs to, with no association.
    ''' </summary>
    <Column(Storage:="_fldIWCDInvoiceID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldIWCDInvoiceID As Integer?
    ''' <summary>
    ''' The description text is capped at 255.
    ''' </summary>
    <Column(Storage:="_fldIWCDDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldIWCDDescription As String
    ''' <summary>
    ''' The work code number, unassociated.
    ''' </summary>
    <Column(Storage:="_fldIWCDWorkCodeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldIWCDWorkCodeID As Integer?
    ''' <summary>
    ''' A Double sort key.
    ''' </summary>
    <Column(Storage:="_fldSortOrder", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSortOrder As Double?
    ''' <summary>
    ''' Money as Decimal?, with no fld prefix, so the column is TotalBillableDollars.
    ''' </summary>
    <Column(Storage:="_TotalBillableDollars", DbType:="Money", UpdateCheck:=UpdateCheck.Never)> _
    Public Property TotalBillableDollars As Decimal?
End Class

<Table(Name:="dbo.tblMyCompanyInfo")> _
Partial Public Class tblMyCompanyInfo
    ''' <summary>
    ''' The identity key of the company settings row. The Table property does not restrict the
    ''' number of rows.
    ''' </summary>
    <Column(Storage:="_fldCompanyID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldCompanyID As Integer
    ''' <summary>
    ''' A three-state auto-create-folders flag.
    ''' </summary>
    <Column(Storage:="_fldDocumentAutoCreateFolders", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentAutoCreateFolders As Boolean?
    ''' <summary>
    ''' State and zip are text.
    ''' </summary>
    <Column(Storage:="_fldState", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldState As String
    <Column(Storage:="_fldZip", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldZip As String
    ''' <summary>
    ''' The first voice phone number as text.
    ''' </summary>
    <Column(Storage:="_fldVoicePhone1", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldVoicePhone1 As String
    ''' <summary>
    ''' A 255-character page footer string.
    ''' </summary>
    <Column(Storage:="_fldInvoiceBodyPageFooter", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceBodyPageFooter As String
    ''' <summary>
    ''' A folder path string capped at 255.
    ''' </summary>
    <Column(Storage:="_fldDocumentManageFoldersPath", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentManageFoldersPath As String
    ''' <summary>
    ''' SMTP server, account and sender settings are plain 255-character strings; the mapping does
    ''' no validation.
    ''' </summary>
    <Column(Storage:="_fldEmailSMTPServer", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmailSMTPServer As String
    <Column(Storage:="_fldEmailSMTPAccount", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmailSMTPAccount As String
    <Column(Storage:="_fldEmailSMTPPassword", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmailSMTPPassword As String
    <Column(Storage:="_fldEmailSMTPMailFrom", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmailSMTPMailFrom As String
    <Column(Storage:="_fldInvoiceDefaultBalanceDueDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultBalanceDueDesc As String
    <Column(Storage:="_fldInvoiceDefaultClosingParagraph", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultClosingParagraph As String
    <Column(Storage:="_fldInvoiceDefaultDiscountDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultDiscountDesc As String
    <Column(Storage:="_fldInvoiceDefaultHeaderParagraph", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultHeaderParagraph As String
    <Column(Storage:="_fldInvoiceDefaultPaymentDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPaymentDesc As String
    <Column(Storage:="_fldInvoiceDefaultPrevBalanceDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrevBalanceDesc As String
    <Column(Storage:="_fldInvoiceDefaultTotalLineDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultTotalLineDesc As String
    <Column(Storage:="_fldInvoiceDefaultTotalLineDescExp", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultTotalLineDescExp As String
    <Column(Storage:="_fldInvoiceDefaultZeroAmountDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultZeroAmountDesc As String
    ''' <summary>
    ''' User-defined captions for accounting, estimate, marketing, organizer, payroll, personal,
    ''' sales and tax.
    ''' </summary>
    <Column(Storage:="_fldUDAccountingCaption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUDAccountingCaption As String
    <Column(Storage:="_fldUDEstimateCaption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUDEstimateCaption As String
    <Column(Storage:="_fldUDMarketingCaption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUDMarketingCaption As String
    <Column(Storage:="_fldUDOrganizerCaption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUDOrganizerCaption As String
    <Column(Storage:="_fldUDPayrollCaption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUDPayrollCaption As String
    <Column(Storage:="_fldUDPersonalCaption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUDPersonalCaption As String
    <Column(Storage:="_fldUDSalesCaption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUDSalesCaption As String
    <Column(Storage:="_fldUDTaxCaption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUDTaxCaption As String
    ''' <summary>
    ''' Eight numbered captions, fldUD1Caption to fldUD8Caption; tblContact has eight numbered Label
    ''' flags.
    ''' </summary>
    <Column(Storage:="_fldUD1Caption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD1Caption As String
    <Column(Storage:="_fldUD2Caption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD2Caption As String
    <Column(Storage:="_fldUD3Caption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD3Caption As String
    <Column(Storage:="_fldUD4Caption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD4Caption As String
    <Column(Storage:="_fldUD5Caption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD5Caption As String
    <Column(Storage:="_fldUD6Caption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD6Caption As String
    <Column(Storage:="_fldUD7Caption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD7Caption As String
    <Column(Storage:="_fldUD8Caption", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUD8Caption As String
    ''' <summary>
    ''' Pay period number, period ending weekday and two period begin integers.
    ''' </summary>
    <Column(Storage:="_fldPayPeriodID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPayPeriodID As Integer?
    <Column(Storage:="_fldPeriodEndingWeekDay", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPeriodEndingWeekDay As Integer?
    <Column(Storage:="_fldPeriod1stBegin", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPeriod1stBegin As Integer?
    <Column(Storage:="_fldPeriod2ndBegin", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPeriod2ndBegin As Integer?
    ''' <summary>
    ''' The email send type and SMTP authentication type are integer codes with no lookup
    ''' association.
    ''' </summary>
    <Column(Storage:="_fldEmailSendType", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmailSendType As Integer?
    <Column(Storage:="_fldEmailSMTPAuthenticationType", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmailSMTPAuthenticationType As Integer?
    ''' <summary>
    ''' Integer defaults for email format, level of detail and type.
    ''' </summary>
    <Column(Storage:="_fldInvoiceDefaultEmailFormat", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultEmailFormat As Integer?
    <Column(Storage:="_fldInvoiceDefaultLevelofDetail", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultLevelofDetail As Integer?
    <Column(Storage:="_fldInvoiceDefaultType", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultType As Integer?
    <Column(Storage:="_fldInvoiceDefaultTypeNew", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultTypeNew As Integer?
    ''' <summary>
    ''' A three-state time card clients-only flag.
    ''' </summary>
    <Column(Storage:="_fldTimeCardClientsOnly", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardClientsOnly As Boolean?
    ''' <summary>
    ''' Invoice default flags, each three-state.
    ''' </summary>
    <Column(Storage:="_fldInvoiceDefaultIncludeExpense", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultIncludeExpense As Boolean?
    <Column(Storage:="_fldInvoiceDefaultLongWorkCodes", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultLongWorkCodes As Boolean?
    <Column(Storage:="_fldInvoiceDefaultPrintAging", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrintAging As Boolean?
    <Column(Storage:="_fldInvoiceDefaultPrintColumns", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrintColumns As Boolean?
    <Column(Storage:="_fldInvoiceDefaultPrintHours", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrintHours As Boolean?
    <Column(Storage:="_fldInvoiceDefaultPrintPrevBalancePayment", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrintPrevBalancePayment As Boolean?
    <Column(Storage:="_fldInvoiceDefaultPrintRates", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultPrintRates As Boolean?
    <Column(Storage:="_fldInvoiceDefaultShowSubtotal", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultShowSubtotal As Boolean?
    <Column(Storage:="_fldInvoiceDefaultToBeEmailed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultToBeEmailed As Boolean?
    <Column(Storage:="_fldInvoiceDefaultToBePrinted", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultToBePrinted As Boolean?
    <Column(Storage:="_fldInvoiceDefaultUseClosing", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultUseClosing As Boolean?
    <Column(Storage:="_fldInvoiceDefaultUseHeader", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultUseHeader As Boolean?
    <Column(Storage:="_fldInvoiceDefaultUseLetterHead", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultUseLetterHead As Boolean?
    <Column(Storage:="_fldInvoiceDefaultUseLetterheadGraphic", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceDefaultUseLetterheadGraphic As Boolean?
    ''' <summary>
    ''' A nullable payroll end date.
    ''' </summary>
    <Column(Storage:="_fldPayRollEndDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPayRollEndDate As Date?
    ''' <summary>
    ''' Company name and address strings.
    ''' </summary>
    <Column(Storage:="_fldCompanyName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCompanyName As String
    <Column(Storage:="_fldAddressLine1", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAddressLine1 As String
    <Column(Storage:="_fldAddressLine2", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAddressLine2 As String
    <Column(Storage:="_fldCity", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCity As String
    ''' <summary>
    ''' A nullable company type number.
    ''' </summary>
    <Column(Storage:="_fldCompanyTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCompanyTypeID As Integer?
    ''' <summary>
    ''' An integer folders selection and a file type flag.
    ''' </summary>
    <Column(Storage:="_fldDocumentManageFoldersSelection", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentManageFoldersSelection As Integer?
    <Column(Storage:="_fldDocManageFileType", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocManageFileType As Boolean?
    ''' <summary>
    ''' A three-state budget flag.
    ''' </summary>
    <Column(Storage:="_fldProjectBudgetUsesTimeCards", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectBudgetUsesTimeCards As Boolean?
    ''' <summary>
    ''' The late charge interval units are an integer; no interval value column is declared next to
    ''' it.
    ''' </summary>
    <Column(Storage:="_fldLateChargeIntervalUnits", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLateChargeIntervalUnits As Integer?
    ''' <summary>
    ''' Inline expense, print amounts, notes, work codes and letterhead graphic flags repeat
    ''' tblContact's names.
    ''' </summary>
    <Column(Storage:="_fldInvoiceInlineExpenses", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceInlineExpenses As Boolean?
    <Column(Storage:="_fldInvoicePrintAmounts", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintAmounts As Boolean?
    <Column(Storage:="_fldInvoicePrintTimeCardNotes", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintTimeCardNotes As Boolean?
    <Column(Storage:="_fldInvoicePrintWorkCodes", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoicePrintWorkCodes As Boolean?
    <Column(Storage:="_fldInvoiceUseLetterheadGraphic", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceUseLetterheadGraphic As Boolean?
    ''' <summary>
    ''' The company-wide print-invoice-number flag ends the class.
    ''' </summary>
    <Column(Storage:="_fldPrintInvoiceNumber", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPrintInvoiceNumber As Boolean?
End Class

<Table(Name:="dbo.tblNotes")> _
Partial Public Class tblNote
    ''' <summary>
    ''' Identity key of the note row.
    ''' </summary>
    <Column(Storage:="_fldNoteID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldNoteID As Integer
    ''' <summary>
    ''' A three-state sent-to-time-card flag.
    ''' </summary>
    <Column(Storage:="_fldSentToTimeCard", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSentToTimeCard As Boolean?
    ''' <summary>
    ''' Modification and creation stamps are filled only by callers.
    ''' </summary>
    <Column(Storage:="_fldModifiedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedDate As Date?
    <Column(Storage:="_fldModifiedBy", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedBy As Integer?
    <Column(Storage:="_fldCreatedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCreatedDate As Date?
    <Column(Storage:="_fldCreatedBy", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCreatedBy As Integer?
    ''' <summary>
    ''' Audit text.
    ''' </summary>
    <Column(Storage:="_fldAudit", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAudit As String
    ''' <summary>
    ''' A three-state dirty flag, an entry identifier string and a last-modified time.
    ''' </summary>
    <Column(Storage:="_fldOutlookDirty", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookDirty As Boolean?
    <Column(Storage:="_fldOutlookEntryID", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookEntryID As String
    <Column(Storage:="_fldOutlookLastModified", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookLastModified As Date?
    ''' <summary>
    ''' fldNoteDate and fldNoteTime are separate DateTime values.
    ''' </summary>
    <Column(Storage:="_fldNoteDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNoteDate As Date?
    ''' <summary>
    ''' A contact number with no association. tblContact has no tblNotes collection.
    ''' </summary>
    <Column(Storage:="_fldContactID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactID As Integer?
    ''' <summary>
    ''' A 255-character subject.
    ''' </summary>
    <Column(Storage:="_fldNoteSubject", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNoteSubject As String
    ''' <summary>
    ''' The memo is unlimited and read with every row.
    ''' </summary>
    <Column(Storage:="_fldNoteMemo", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNoteMemo As String
    <Column(Storage:="_fldNoteTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNoteTime As Date?
    ''' <summary>
    ''' The employee number closes the row.
    ''' </summary>
    <Column(Storage:="_fldEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmployeeID As Integer?
End Class

<Table(Name:="dbo.tblPayments")> _
Partial Public Class tblPayment
    ''' <summary>
    ''' Identity key of the payment row.
    ''' </summary>
    <Column(Storage:="_fldPaymentID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldPaymentID As Integer
    ''' <summary>
    ''' OtherKey of tblContact.tblPayments. Nothing here leaves the payment out of every contact's
    ''' set.
    ''' </summary>
    <Column(Storage:="_fldPaymentContactID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPaymentContactID As Integer?
    ''' <summary>
    ''' Deposited, credit and retainer flags are three-state.
    ''' </summary>
    <Column(Storage:="_fldPaymentDeposited", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPaymentDeposited As Boolean?
    ''' <summary>
    ''' A nullable project number, unassociated.
    ''' </summary>
    <Column(Storage:="_fldPaymentProjectID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPaymentProjectID As Integer?
    <Column(Storage:="_fldPaymentCredit", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPaymentCredit As Boolean?
    <Column(Storage:="_fldPaymentRetainer", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPaymentRetainer As Boolean?
    ''' <summary>
    ''' Added flag, id string and hide flag, the same trio as on tblInvoice.
    ''' </summary>
    <Column(Storage:="_fldAddedToQB", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAddedToQB As Boolean?
    <Column(Storage:="_fldQBID", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBID As String
    <Column(Storage:="_fldQBHide", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBHide As Boolean?
    ''' <summary>
    ''' A 255-character error description.
    ''' </summary>
    <Column(Storage:="_fldQBErrorDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBErrorDescription As String
    ''' <summary>
    ''' Audit text.
    ''' </summary>
    <Column(Storage:="_fldAudit", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAudit As String
    ''' <summary>
    ''' The amount is Double?, so summing payments can leave binary rounding residue such as
    ''' 0.30000000000000004.
    ''' </summary>
    <Column(Storage:="_fldPaymentAmount", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPaymentAmount As Double?
    ''' <summary>
    ''' The check or card number is text, so leading zeros survive.
    ''' </summary>
    <Column(Storage:="_fldPaymentCheckCreditCardNumber", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPaymentCheckCreditCardNumber As String
    ''' <summary>
    ''' A nullable payment type number.
    ''' </summary>
    <Column(Storage:="_fldPaymentTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPaymentTypeID As Integer?
    ''' <summary>
    ''' A nullable payment date.
    ''' </summary>
    <Column(Storage:="_fldPaymentDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPaymentDate As Date?
    ''' <summary>
    ''' An unlimited payment note.
    ''' </summary>
    <Column(Storage:="_fldPaymentNote", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPaymentNote As String
End Class

<Table(Name:="dbo.tblProject")> _
Partial Public Class tblProject
    ''' <summary>
    ''' Identity key. Several tables carry a fldProjectID-style number, but only
    ''' tblContact.tblProjects is declared, and it keys on fldProjectContactID.
    ''' </summary>
    <Column(Storage:="_fldProjectID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldProjectID As Integer
    ''' <summary>
    ''' A three-state estimates flag.
    ''' </summary>
    <Column(Storage:="_fldProjectEstimates", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimates As Boolean?
    ''' <summary>
    ''' The due date and two extension due dates; the mapping spells Extention.
    ''' </summary>
    <Column(Storage:="_fldProjectDueDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDueDate As Date?
    <Column(Storage:="_fldProject1stExtentionDueDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProject1stExtentionDueDate As Date?
    <Column(Storage:="_fldProject2ndExtentionDueDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProject2ndExtentionDueDate As Date?
    ''' <summary>
    ''' OtherKey of tblContact.tblProjects. A project with Nothing here appears in no contact's set.
    ''' </summary>
    <Column(Storage:="_fldProjectContactID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectContactID As Integer?
    ''' <summary>
    ''' Holds valTblProjectDescription key values. That key is named fldProjectDescID, and no
    ''' association joins them.
    ''' </summary>
    <Column(Storage:="_fldProjectDescriptionID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDescriptionID As Integer?
    ''' <summary>
    ''' The first quarter due date; quarters two to four sit further down.
    ''' </summary>
    <Column(Storage:="_fldProjectEstimate1stQuarterDueDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimate1stQuarterDueDate As Date?
    ''' <summary>
    ''' The project year is an integer.
    ''' </summary>
    <Column(Storage:="_fldProjectYear", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectYear As Integer?
    ''' <summary>
    ''' A nullable current status number.
    ''' </summary>
    <Column(Storage:="_fldProjectCurrentStatusID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectCurrentStatusID As Integer?
    ''' <summary>
    ''' Project type and re-run number are nullable integers.
    ''' </summary>
    <Column(Storage:="_fldProjectType", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectType As Integer?
    <Column(Storage:="_fldProjectReRunNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectReRunNumber As Integer?
    ''' <summary>
    ''' The created date; fldCreatedDateTime further down is a separate column.
    ''' </summary>
    <Column(Storage:="_fldCreatedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCreatedDate As Date?
    ''' <summary>
    ''' A contact name string stored next to the numeric contact key.
    ''' </summary>
    <Column(Storage:="_fldProjectContact", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectContact As String
    ''' <summary>
    ''' A nullable employee number.
    ''' </summary>
    <Column(Storage:="_fldProjectEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEmployeeID As Integer?
    ''' <summary>
    ''' Four assigned rep numbers, one per quarter.
    ''' </summary>
    <Column(Storage:="_fldProjectEstimate1stQuarterAssignedRepID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimate1stQuarterAssignedRepID As Integer?
    <Column(Storage:="_fldProjectEstimate2ndQuarterAssignedRepID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimate2ndQuarterAssignedRepID As Integer?
    <Column(Storage:="_fldProjectEstimate3rdQuarterAssignedRepID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimate3rdQuarterAssignedRepID As Integer?
    <Column(Storage:="_fldProjectEstimate4thQuarterAssignedRepID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimate4thQuarterAssignedRepID As Integer?
    ''' <summary>
    ''' Popup, reminder, estimate popup and estimate task list settings are each an on flag, a unit
    ''' and a value.
    ''' </summary>
    <Column(Storage:="_fldProjectPopup", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectPopup As Boolean?
    <Column(Storage:="_fldProjectPopupUnit", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectPopupUnit As Integer?
    <Column(Storage:="_fldProjectPopupValue", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectPopupValue As Integer?
    <Column(Storage:="_fldProjectReminderOn", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectReminderOn As Boolean?
    <Column(Storage:="_fldProjectReminderUnit", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectReminderUnit As Integer?
    <Column(Storage:="_fldProjectReminderValue", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectReminderValue As Integer?
    <Column(Storage:="_fldProjectEstimatePopupOn", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimatePopupOn As Boolean?
    <Column(Storage:="_fldProjectEstimatePopupUnit", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimatePopupUnit As Integer?
    <Column(Storage:="_fldProjectEstimatePopupValue", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimatePopupValue As Integer?
    <Column(Storage:="_fldProjectEstimateTaskListOn", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimateTaskListOn As Boolean?
    <Column(Storage:="_fldProjectEstimateTaskListUnit", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimateTaskListUnit As Integer?
    <Column(Storage:="_fldProjectEstimateTaskListValue", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimateTaskListValue As Integer?
    ''' <summary>
    ''' A nullable rate number.
    ''' </summary>
    <Column(Storage:="_fldProjectRateID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectRateID As Integer?
    ''' <summary>
    ''' Quarter two to four estimate due dates.
    ''' </summary>
    <Column(Storage:="_fldProjectEstimate2ndQuarterDueDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimate2ndQuarterDueDate As Date?
    <Column(Storage:="_fldProjectEstimate3rdQuarterDueDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimate3rdQuarterDueDate As Date?
    <Column(Storage:="_fldProjectEstimate4thQuarterDueDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimate4thQuarterDueDate As Date?
    ''' <summary>
    ''' A 255-character alias.
    ''' </summary>
    <Column(Storage:="_fldProjectAlias", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectAlias As String
    ''' <summary>
    ''' Red and yellow activity list thresholds. Each colour has a flag, an integer hour count and
    ''' Double? cost and price values.
    ''' </summary>
    <Column(Storage:="_fldProjectActivityListRed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectActivityListRed As Boolean?
    <Column(Storage:="_fldProjectActivityListRedHour", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectActivityListRedHour As Integer?
    <Column(Storage:="_fldProjectActivityListRedCost", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectActivityListRedCost As Double?
    <Column(Storage:="_fldProjectActivityListRedPrice", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectActivityListRedPrice As Double?
    <Column(Storage:="_fldProjectActivityListYellow", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectActivityListYellow As Boolean?
    <Column(Storage:="_fldProjectActivityListYellowHour", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectActivityListYellowHour As Integer?
    <Column(Storage:="_fldProjectActivityListYellowCost", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectActivityListYellowCost As Double?
    <Column(Storage:="_fldProjectActivityListYellowPrice", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectActivityListYellowPrice As Double?
    ''' <summary>
    ''' The popup reminder thresholds repeat that shape. The name capitalisation varies: Popup on
    ''' the flags, PopUp on the red hour, cost and price.
    ''' </summary>
    <Column(Storage:="_fldProjectPopupReminderRed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectPopupReminderRed As Boolean?
    <Column(Storage:="_fldProjectPopUpReminderRedHour", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectPopUpReminderRedHour As Integer?
    <Column(Storage:="_fldProjectPopUpReminderRedCost", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectPopUpReminderRedCost As Double?
    <Column(Storage:="_fldProjectPopUpReminderRedPrice", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectPopUpReminderRedPrice As Double?
    <Column(Storage:="_fldProjectPopupReminderYellow", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectPopupReminderYellow As Boolean?
    <Column(Storage:="_fldProjectPopupReminderYellowHour", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectPopupReminderYellowHour As Integer?
    <Column(Storage:="_fldProjectPopupReminderYellowCost", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectPopupReminderYellowCost As Double?
    <Column(Storage:="_fldProjectPopupReminderYellowPrice", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectPopupReminderYellowPrice As Double?
    ''' <summary>
    ''' Delivery reminder alerts are nullable integers.
    ''' </summary>
    <Column(Storage:="_fldReminderDeliveryYellowAlert", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldReminderDeliveryYellowAlert As Integer?
    <Column(Storage:="_fldReminderDeliveryRedAlert", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldReminderDeliveryRedAlert As Integer?
    ''' <summary>
    ''' Staff integers for the red and yellow cost and price thresholds.
    ''' </summary>
    <Column(Storage:="_fldProjectActivityListRedCostStaff", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectActivityListRedCostStaff As Integer?
    <Column(Storage:="_fldProjectActivityListRedPriceStaff", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectActivityListRedPriceStaff As Integer?
    <Column(Storage:="_fldProjectActivityListYellowCostStaff", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectActivityListYellowCostStaff As Integer?
    <Column(Storage:="_fldProjectActivityListYellowPriceStaff", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectActivityListYellowPriceStaff As Integer?
    ''' <summary>
    ''' A nullable received date.
    ''' </summary>
    <Column(Storage:="_fldProjectReceivedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectReceivedDate As Date?
    ''' <summary>
    ''' fldProjectCreatedByID and fldCreatedBy are two separate creator columns.
    ''' </summary>
    <Column(Storage:="_fldProjectCreatedByID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectCreatedByID As Integer?
    <Column(Storage:="_fldCreatedBy", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCreatedBy As Integer?
    ''' <summary>
    ''' Budget hours and dollars are Double?. Comparing them in VB with an unset actual, as in 12.5
    ''' &gt; Nothing, gives Nothing, which If treats as false.
    ''' </summary>
    <Column(Storage:="_fldProjectBudgetHours", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectBudgetHours As Double?
    <Column(Storage:="_fldProjectBudgetDollars", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectBudgetDollars As Double?
    ''' <summary>
    ''' Estimate retail dollars as Double?.
    ''' </summary>
    <Column(Storage:="_fldEstimateRetailDollars", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEstimateRetailDollars As Double?
    ''' <summary>
    ''' The modification stamp is filled only by callers.
    ''' </summary>
    <Column(Storage:="_fldModifiedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedDate As Date?
    <Column(Storage:="_fldModifiedBy", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedBy As Integer?
    ''' <summary>
    ''' Status popup flags and the unprocessed unit and value.
    ''' </summary>
    <Column(Storage:="_fldProjectStatusNotUnprocessedPopupOn", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectStatusNotUnprocessedPopupOn As Boolean?
    <Column(Storage:="_fldProjectStatusUnprocessedPopupOn", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectStatusUnprocessedPopupOn As Boolean?
    <Column(Storage:="_fldProjectStatusUnprocessedPopupUnit", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectStatusUnprocessedPopupUnit As Integer?
    <Column(Storage:="_fldProjectStatusUnprocessedPopupValue", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectStatusUnprocessedPopupValue As Integer?
    ''' <summary>
    ''' Activity list delivery alerts are integers.
    ''' </summary>
    <Column(Storage:="_fldActivityListDeliveryYellowAlert", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldActivityListDeliveryYellowAlert As Integer?
    <Column(Storage:="_fldActivityListDeliveryRedAlert", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldActivityListDeliveryRedAlert As Integer?
    ''' <summary>
    ''' Bit NOT NULL maps to Boolean. A new project is inserted as not completed unless set, and a
    ''' NULL stored here would make loading throw.
    ''' </summary>
    <Column(Storage:="_fldProjectCompleted", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectCompleted As Boolean
    ''' <summary>
    ''' An unlimited project note.
    ''' </summary>
    <Column(Storage:="_fldProjectNote", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectNote As String
    ''' <summary>
    ''' Four track-estimate flags and four quarter flags, all three-state.
    ''' </summary>
    <Column(Storage:="_fldTrackEstimate1", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTrackEstimate1 As Boolean?
    <Column(Storage:="_fldTrackEstimate2", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTrackEstimate2 As Boolean?
    <Column(Storage:="_fldTrackEstimate3", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTrackEstimate3 As Boolean?
    <Column(Storage:="_fldTrackEstimate4", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTrackEstimate4 As Boolean?
    <Column(Storage:="_fldProjectEstimate1stQuarter", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimate1stQuarter As Boolean?
    <Column(Storage:="_fldProjectEstimate2ndQuarter", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimate2ndQuarter As Boolean?
    <Column(Storage:="_fldProjectEstimate3rdQuarter", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimate3rdQuarter As Boolean?
    <Column(Storage:="_fldProjectEstimate4thQuarter", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEstimate4thQuarter As Boolean?
    ''' <summary>
    ''' Hours alert dismissed flags.
    ''' </summary>
    <Column(Storage:="_fldHoursAlertRedDismissed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldHoursAlertRedDismissed As Boolean?
    ''' <summary>
    ''' Actual hours, actual dollars and actual retail dollars are Double?. Nothing here keeps them
    ''' in step with time cards.
    ''' </summary>
    <Column(Storage:="_fldProjectActualHours", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectActualHours As Double?
    <Column(Storage:="_fldProjectActualDollars", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectActualDollars As Double?
    <Column(Storage:="_fldActualRetailDollars", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldActualRetailDollars As Double?
    <Column(Storage:="_fldHoursAlertYellowDismissed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldHoursAlertYellowDismissed As Boolean?
    ''' <summary>
    ''' Dismissed flags for the cost, price and delivery alerts.
    ''' </summary>
    <Column(Storage:="_fldCostAlertRedDismissed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCostAlertRedDismissed As Boolean?
    <Column(Storage:="_fldCostAlertYellowDismissed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCostAlertYellowDismissed As Boolean?
    <Column(Storage:="_fldPriceAlertRedDismissed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPriceAlertRedDismissed As Boolean?
    <Column(Storage:="_fldPriceAlertYellowDismissed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPriceAlertYellowDismissed As Boolean?
    <Column(Storage:="_fldDeliveryAlertRedDismissed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDeliveryAlertRedDismissed As Boolean?
    <Column(Storage:="_fldDeliveryAlertYellowDismissed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDeliveryAlertYellowDismissed As Boolean?
    ''' <summary>
    ''' A nullable promised date.
    ''' </summary>
    <Column(Storage:="_fldPromisedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPromisedDate As Date?
    ''' <summary>
    ''' fldCreatedDateTime is separate from fldCreatedDate.
    ''' </summary>
    <Column(Storage:="_fldCreatedDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCreatedDateTime As Date?
    ''' <summary>
    ''' A nullable invoice code number.
    ''' </summary>
    <Column(Storage:="_fldProjectInvoiceCodeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectInvoiceCodeID As Integer?
End Class

<Table(Name:="dbo.tblProjectAssignStaff")> _
Partial Public Class tblProjectAssignStaff
    ''' <summary>
    ''' Identity key of each staff assignment.
    ''' </summary>
    <Column(Storage:="_fldProjectAssignStaffID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldProjectAssignStaffID As Integer
    ''' <summary>
    ''' Project and employee numbers with no associations.
    ''' </summary>
    <Column(Storage:="_fldProjectID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectID As Integer?
    <Column(Storage:="_fldEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmployeeID As Integer?
    ''' <summary>
    ''' Actual hours, actual dollars and staff rate are Double?. 10.0 * 85.0 gives 850.0, but
    ''' nothing here keeps fldActualDollars equal to that product.
    ''' </summary>
    <Column(Storage:="_fldActualHours", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldActualHours As Double?
    <Column(Storage:="_fldActualDollars", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldActualDollars As Double?
    <Column(Storage:="_fldStaffRate", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStaffRate As Double?
End Class

<Table(Name:="dbo.tblProjectNotes")> _
Partial Public Class tblProjectNote
    ''' <summary>
    ''' Identity key of the project note.
    ''' </summary>
    <Column(Storage:="_fldProjectNoteID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldProjectNoteID As Integer
    ''' <summary>
    ''' The project number this note belongs to, unassociated.
    ''' </summary>
    <Column(Storage:="_fldProjectNoteProjectID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectNoteProjectID As Integer?
    ''' <summary>
    ''' Unlimited note text.
    ''' </summary>
    <Column(Storage:="_fldProjectNoteText", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectNoteText As String
    ''' <summary>
    ''' A three-state print flag.
    ''' </summary>
    <Column(Storage:="_fldProjectNotePrint", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectNotePrint As Boolean?
    ''' <summary>
    ''' Separate note date and note time columns.
    ''' </summary>
    <Column(Storage:="_fldProjectNoteDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectNoteDate As Date?
    <Column(Storage:="_fldProjectNoteTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectNoteTime As Date?
    ''' <summary>
    ''' Employee number and estimate flag.
    ''' </summary>
    <Column(Storage:="_fldProjectNoteEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectNoteEmployeeID As Integer?
    <Column(Storage:="_fldProjectNoteEstimate", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectNoteEstimate As Boolean?
End Class

<Table(Name:="dbo.tblProjectRates")> _
Partial Public Class tblProjectRate
    ''' <summary>
    ''' Identity key of each project rate.
    ''' </summary>
    <Column(Storage:="_fldProjectRateID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldProjectRateID As Integer
    ''' <summary>
    ''' Project, work code and employee numbers. The mapping does not force the trio to be unique.
    ''' </summary>
    <Column(Storage:="_fldProjectID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectID As Integer?
    <Column(Storage:="_fldWorkCodeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWorkCodeID As Integer?
    <Column(Storage:="_fldEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmployeeID As Integer?
    ''' <summary>
    ''' The staff rate as Double?, like the rate in tblEmployeeBillingRate.
    ''' </summary>
    <Column(Storage:="_fldStaffRate", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStaffRate As Double?
End Class

<Table(Name:="dbo.tblProjectStatus")> _
Partial Public Class tblProjectStatus
    ''' <summary>
    ''' The identity key is fldStatusID. tblTimeCard carries both fldStatusID and fldProjectStatusID
    ''' without associations.
    ''' </summary>
    <Column(Storage:="_fldStatusID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldStatusID As Integer
    ''' <summary>
    ''' Unlimited status note text.
    ''' </summary>
    <Column(Storage:="_fldStatusNote", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStatusNote As String
    ''' <summary>
    ''' A nullable project number.
    ''' </summary>
    <Column(Storage:="_fldProjectID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectID As Integer?
    ''' <summary>
    ''' A nullable status description number with no lookup association.
    ''' </summary>
    <Column(Storage:="_fldStatusDescriptionID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStatusDescriptionID As Integer?
    ''' <summary>
    ''' A location number of the kind valTblLocation keys, unassociated.
    ''' </summary>
    <Column(Storage:="_fldLocationID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLocationID As Integer?
    ''' <summary>
    ''' Employee number and status date close the row.
    ''' </summary>
    <Column(Storage:="_fldEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEmployeeID As Integer?
    <Column(Storage:="_fldStatusDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStatusDate As Date?
End Class

<Table(Name:="dbo.tblProjectStatusRelations")> _
Partial Public Class tblProjectStatusRelation
    ''' <summary>
    ''' Identity key of each relation row.
    ''' </summary>
    <Column(Storage:="_fldProjectStatusRelationID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldProjectStatusRelationID As Integer
    ''' <summary>
    ''' A project number and a status number pair. The mapping allows duplicate pairs.
    ''' </summary>
    <Column(Storage:="_fldProjectID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectID As Integer?
    <Column(Storage:="_fldProjectStatusID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectStatusID As Integer?
End Class

<Table(Name:="dbo.tblRelationships")> _
Partial Public Class tblRelationship
    ''' <summary>
    ''' Identity key of the relationship row.
    ''' </summary>
    <Column(Storage:="_fldRelationshipID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldRelationshipID As Integer
    ''' <summary>
    ''' fldContact1 and fldContact2 are text. Matching them to tblContact.fldContactID needs a
    ''' conversion in the query.
    ''' </summary>
    <Column(Storage:="_fldContact1", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContact1 As String
    <Column(Storage:="_fldContact2", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContact2 As String
    ''' <summary>
    ''' A nullable relationship type number.
    ''' </summary>
    <Column(Storage:="_fldRelationshipTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldRelationshipTypeID As Integer?
End Class

<Table(Name:="dbo.tblSchedule")> _
Partial Public Class tblSchedule
    ''' <summary>
    ''' Identity key of the schedule row.
    ''' </summary>
    <Column(Storage:="_fldScheduleID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldScheduleID As Integer
    ''' <summary>
    ''' OtherKey of tblContact.tblSchedules. Nothing here leaves the schedule out of every contact's
    ''' set.
    ''' </summary>
    <Column(Storage:="_fldScheduleContactID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleContactID As Integer?
    ''' <summary>
    ''' A nullable employee number.
    ''' </summary>
    <Column(Storage:="_fldScheduleEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleEmployeeID As Integer?
    ''' <summary>
    ''' A contact name copied onto the row; it does not follow later changes to the contact.
    ''' </summary>
    <Column(Storage:="_fldScheduleContactName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleContactName As String
    ''' <summary>
    ''' Separate date and time columns, each carrying both parts.
    ''' </summary>
    <Column(Storage:="_fldScheduleDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleDate As Date?
    <Column(Storage:="_fldScheduleTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleTime As Date?
    ''' <summary>
    ''' Unlimited schedule notes.
    ''' </summary>
    <Column(Storage:="_fldScheduleNotes", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleNotes As String
    ''' <summary>
    ''' The duration is stored as text here and as hour and minute integers further down. Nothing
    ''' keeps the three consistent.
    ''' </summary>
    <Column(Storage:="_fldScheduleDuration", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleDuration As String
    ''' <summary>
    ''' Bit NOT NULL maps to Boolean, so a new schedule starts as not completed.
    ''' </summary>
    <Column(Storage:="_fldScheduleCompleted", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleCompleted As Boolean
    ''' <summary>
    ''' Reminder on flag, unit and value.
    ''' </summary>
    <Column(Storage:="_fldScheduleReminderOn", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleReminderOn As Boolean?
    <Column(Storage:="_fldScheduleReminderUnit", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleReminderUnit As Integer?
    <Column(Storage:="_fldScheduleReminderValue", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleReminderValue As Integer?
    ''' <summary>
    ''' Unlimited results text.
    ''' </summary>
    <Column(Storage:="_fldScheduleResults", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleResults As String
    ''' <summary>
    ''' A nullable completed date.
    ''' </summary>
    <Column(Storage:="_fldScheduleCompletedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleCompletedDate As Date?
    ''' <summary>
    ''' Duration hours and minutes as integers, the same names as tblEmployee's defaults.
    ''' </summary>
    <Column(Storage:="_fldScheduleDurationHr", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleDurationHr As Integer?
    <Column(Storage:="_fldScheduleDurationMin", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleDurationMin As Integer?
    ''' <summary>
    ''' A nullable project number.
    ''' </summary>
    <Column(Storage:="_fldScheduleProjectID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleProjectID As Integer?
    ''' <summary>
    ''' A position integer.
    ''' </summary>
    <Column(Storage:="_fldSchedulePosition", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSchedulePosition As Integer?
    ''' <summary>
    ''' Conflict and popup flags.
    ''' </summary>
    <Column(Storage:="_fldScheduleConflict", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleConflict As Boolean?
    <Column(Storage:="_fldSchedulePopup", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSchedulePopup As Boolean?
    ''' <summary>
    ''' A full DateTime reminder time.
    ''' </summary>
    <Column(Storage:="_fldScheduleReminderTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleReminderTime As Date?
    ''' <summary>
    ''' The maker is an integer.
    ''' </summary>
    <Column(Storage:="_fldScheduleMaker", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleMaker As Integer?
    ''' <summary>
    ''' A history number; tblTimeCard carries a column of the same name.
    ''' </summary>
    <Column(Storage:="_fldHistoryID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldHistoryID As Integer?
    ''' <summary>
    ''' Sent-to-time-card, print reminder, recur and personal flags.
    ''' </summary>
    <Column(Storage:="_fldSentToTimeCard", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSentToTimeCard As Boolean?
    <Column(Storage:="_fldPrintClientReminder", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPrintClientReminder As Boolean?
    <Column(Storage:="_fldScheduleRecur", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleRecur As Boolean?
    <Column(Storage:="_fldSchedulePersonal", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSchedulePersonal As Boolean?
    ''' <summary>
    ''' A multiple id integer.
    ''' </summary>
    <Column(Storage:="_fldScheduleMultipleID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleMultipleID As Integer?
    ''' <summary>
    ''' A nullable created date.
    ''' </summary>
    <Column(Storage:="_fldCreatedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCreatedDate As Date?
    ''' <summary>
    ''' Actual hours, budget hours and actual minutes are all Double?.
    ''' </summary>
    <Column(Storage:="_fldActualHours", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldActualHours As Double?
    <Column(Storage:="_fldBudgetHours", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBudgetHours As Double?
    <Column(Storage:="_fldActualMin", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldActualMin As Double?
    ''' <summary>
    ''' Created, completed, start and stop times are separate DateTime columns.
    ''' </summary>
    <Column(Storage:="_fldCreatedTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCreatedTime As Date?
    <Column(Storage:="_fldCompletedTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCompletedTime As Date?
    <Column(Storage:="_fldStartTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStartTime As Date?
    <Column(Storage:="_fldStopTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStopTime As Date?
    ''' <summary>
    ''' A 255-character display string.
    ''' </summary>
    <Column(Storage:="_fldDisplayAs", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDisplayAs As String
    ''' <summary>
    ''' A phone number as text.
    ''' </summary>
    <Column(Storage:="_fldSchedulePhoneNumber", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSchedulePhoneNumber As String
    ''' <summary>
    ''' A three-state confirmation call flag.
    ''' </summary>
    <Column(Storage:="_fldConfirmationCall", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldConfirmationCall As Boolean?
    ''' <summary>
    ''' A schedule type description, copied as text.
    ''' </summary>
    <Column(Storage:="_fldScheduleTypeDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleTypeDesc As String
    ''' <summary>
    ''' The colour is an integer here, while valTblScheduleColor stores its colour number as text.
    ''' </summary>
    <Column(Storage:="_fldScheduleTypeColor", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleTypeColor As Integer?
    ''' <summary>
    ''' A nullable schedule type number.
    ''' </summary>
    <Column(Storage:="_fldScheduleTypeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleTypeID As Integer?
    ''' <summary>
    ''' Confirmed and cancelled flags.
    ''' </summary>
    <Column(Storage:="_fldScheduleConfirmed", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleConfirmed As Boolean?
    <Column(Storage:="_fldScheduleCancelled", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleCancelled As Boolean?
    ''' <summary>
    ''' Edited, confirmed and completed staff numbers and a confirmed time.
    ''' </summary>
    <Column(Storage:="_fldScheduleEditedStaffID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleEditedStaffID As Integer?
    <Column(Storage:="_fldScheduleConfirmedStaffID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleConfirmedStaffID As Integer?
    <Column(Storage:="_fldScheduleConfirmedDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleConfirmedDateTime As Date?
    <Column(Storage:="_fldScheduleCompletedStaffID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleCompletedStaffID As Integer?
    ''' <summary>
    ''' The modification stamp pair.
    ''' </summary>
    <Column(Storage:="_fldModifiedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedDate As Date?
    <Column(Storage:="_fldModifiedBy", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedBy As Integer?
    ''' <summary>
    ''' Confirmed and cancelled dates and users. The last is spelled fldCancelledby with a
    ''' lower-case b.
    ''' </summary>
    <Column(Storage:="_fldConfirmedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldConfirmedDate As Date?
    <Column(Storage:="_fldConfirmedBy", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldConfirmedBy As Integer?
    <Column(Storage:="_fldCancelledDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCancelledDate As Date?
    <Column(Storage:="_fldCancelledby", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCancelledby As Integer?
    ''' <summary>
    ''' Work code and status code numbers, unassociated.
    ''' </summary>
    <Column(Storage:="_fldWorkCodeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWorkCodeID As Integer?
    <Column(Storage:="_fldStatusCodeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStatusCodeID As Integer?
    ''' <summary>
    ''' The location is text here, not a valTblLocation key.
    ''' </summary>
    <Column(Storage:="_fldLocation", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLocation As String
    ''' <summary>
    ''' An arrival flag and an arrival time.
    ''' </summary>
    <Column(Storage:="_fldArrival", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldArrival As Boolean?
    <Column(Storage:="_fldArrivalTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldArrivalTime As Date?
    ''' <summary>
    ''' Repeat and selector integers.
    ''' </summary>
    <Column(Storage:="_fldScheduleRepeatID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleRepeatID As Integer?
    <Column(Storage:="_fldSelector", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSelector As Integer?
    ''' <summary>
    ''' A 255-character error description.
    ''' </summary>
    <Column(Storage:="_fldErrorDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldErrorDescription As String
    ''' <summary>
    ''' Begin, begin time, end, end time and day of week repeat the tblAvailability pattern.
    ''' </summary>
    <Column(Storage:="_fldScheduleBegin", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleBegin As Date?
    <Column(Storage:="_fldScheduleBeginTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleBeginTime As Date?
    <Column(Storage:="_fldScheduleEnd", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleEnd As Date?
    <Column(Storage:="_fldScheduleEndTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleEndTime As Date?
    <Column(Storage:="_fldScheduleDayOfWeek", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleDayOfWeek As Integer?
    ''' <summary>
    ''' A nullable project session number.
    ''' </summary>
    <Column(Storage:="_fldProjectSessionID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectSessionID As Integer?
    ''' <summary>
    ''' Audit text.
    ''' </summary>
    <Column(Storage:="_fldAudit", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAudit As String
    ''' <summary>
    ''' A three-state email reminder flag.
    ''' </summary>
    <Column(Storage:="_fldSendEmailReminder", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSendEmailReminder As Boolean?
    ''' <summary>
    ''' Popup value and unit integers.
    ''' </summary>
    <Column(Storage:="_fldSchedulePopupValue", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSchedulePopupValue As Integer?
    <Column(Storage:="_fldSchedulePopupUnit", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSchedulePopupUnit As Integer?
    ''' <summary>
    ''' An entry identifier, a priority, a dirty flag and a last-modified time.
    ''' </summary>
    <Column(Storage:="_fldOutlookEntryID", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookEntryID As String
    <Column(Storage:="_fldPriority", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPriority As Integer?
    <Column(Storage:="_fldOutlookDirty", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookDirty As Boolean?
    <Column(Storage:="_fldOutlookLastModified", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldOutlookLastModified As Date?
    ''' <summary>
    ''' The same five Is flags as on tblContact, each three-state.
    ''' </summary>
    <Column(Storage:="_IsArchived", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsArchived As Boolean?
    <Column(Storage:="_IsDeleted", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsDeleted As Boolean?
    <Column(Storage:="_IsDirty", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsDirty As Boolean?
    <Column(Storage:="_IsNew", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsNew As Boolean?
    <Column(Storage:="_IsPrivate", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property IsPrivate As Boolean?
    ''' <summary>
    ''' UniqueID, neither generated nor unique by mapping.
    ''' </summary>
    <Column(Storage:="_UniqueID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property UniqueID As Integer?
End Class

<Table(Name:="dbo.tblTimeCard")> _
Partial Public Class tblTimeCard
    ''' <summary>
    ''' Identity key of the time card.
    ''' </summary>
    <Column(Storage:="_fldTimeCardID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldTimeCardID As Integer
    ''' <summary>
    ''' OtherKey of tblContact.tblTimeCards.
    ''' </summary>
    <Column(Storage:="_fldTimeCardContactID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardContactID As Integer?
    ''' <summary>
    ''' OtherKey of tblInvoice.tblTimeCards. Nothing leaves the card out of every invoice's set,
    ''' while it can still belong to its contact's set.
    ''' </summary>
    <Column(Storage:="_fldTimeCardInvoiceID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardInvoiceID As Integer?
    ''' <summary>
    ''' Project and employee numbers, unassociated.
    ''' </summary>
    <Column(Storage:="_fldTimeCardProjectID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardProjectID As Integer?
    <Column(Storage:="_fldTimeCardEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardEmployeeID As Integer?
    ''' <summary>
    ''' Total time, as Double?.
    ''' </summary>
    <Column(Storage:="_fldTimeCardTotalTime", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardTotalTime As Double?
    ''' <summary>
    ''' Billable rate, as Double?.
    ''' </summary>
    <Column(Storage:="_fldTimeCardBillableRate", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardBillableRate As Double?
    ''' <summary>
    ''' A nullable work code number.
    ''' </summary>
    <Column(Storage:="_fldTimeCardWorkCodeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardWorkCodeID As Integer?
    ''' <summary>
    ''' Start and end times are separate from fldTimeCardDate. Nothing here derives
    ''' fldTimeCardTotalTime from them.
    ''' </summary>
    <Column(Storage:="_fldTimeCardStartTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardStartTime As Date?
    <Column(Storage:="_fldTimeCardEndTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardEndTime As Date?
    ''' <summary>
    ''' A nullable card date.
    ''' </summary>
    <Column(Storage:="_fldTimeCardDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardDate As Date?
    ''' <summary>
    ''' Unlimited note text.
    ''' </summary>
    <Column(Storage:="_fldTimeCardNote", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardNote As String
    ''' <summary>
    ''' Billable time as Double?. Times a rate of 120.0, 1.25 gives 150.0, but nothing here stores
    ''' that product.
    ''' </summary>
    <Column(Storage:="_fldTimeCardBillableTime", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardBillableTime As Double?
    ''' <summary>
    ''' A three-state billable flag.
    ''' </summary>
    <Column(Storage:="_fldTimeCardBillable", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardBillable As Boolean?
    ''' <summary>
    ''' The pay period is stored as a DateTime.
    ''' </summary>
    <Column(Storage:="_fldTimeCardPayPeriod", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardPayPeriod As Date?
    ''' <summary>
    ''' A three-state reconciled flag.
    ''' </summary>
    <Column(Storage:="_fldTimeCardReconciled", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardReconciled As Boolean?
    ''' <summary>
    ''' A nullable invoice code number.
    ''' </summary>
    <Column(Storage:="_fldTimeCardInvoiceCodeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardInvoiceCodeID As Integer?
    ''' <summary>
    ''' Bit NOT NULL maps to Boolean. It is separate from fldTimeCardInvoiceID, and nothing ties the
    ''' two together.
    ''' </summary>
    <Column(Storage:="_fldTimeCardInvoiced", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardInvoiced As Boolean
    ''' <summary>
    ''' Markup hours and dollars as Double?.
    ''' </summary>
    <Column(Storage:="_fldTimeCardMarkUpHrs", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardMarkUpHrs As Double?
    <Column(Storage:="_fldTimeCardMarkUpDollars", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardMarkUpDollars As Double?
    ''' <summary>
    ''' Expense and mileage flags. Their rows in tblTimeCardExpense and tblTimeCardMileage link back
    ''' only by number.
    ''' </summary>
    <Column(Storage:="_fldTimeCardExpense", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardExpense As Boolean?
    <Column(Storage:="_fldTimeCardMileage", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardMileage As Boolean?
    ''' <summary>
    ''' The status number and, further down, the project status number.
    ''' </summary>
    <Column(Storage:="_fldStatusID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStatusID As Integer?
    ''' <summary>
    ''' Creation stamps, filled only by callers.
    ''' </summary>
    <Column(Storage:="_fldCreatedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCreatedDate As Date?
    ''' <summary>
    ''' A three-state invoice-this-card flag.
    ''' </summary>
    <Column(Storage:="_fldTimeCardInvoiceThisCard", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardInvoiceThisCard As Boolean?
    <Column(Storage:="_fldCreatedBy", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCreatedBy As Integer?
    ''' <summary>
    ''' A numeric work code integer.
    ''' </summary>
    <Column(Storage:="_fldTimeCardWCNumericID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardWCNumericID As Integer?
    <Column(Storage:="_fldProjectStatusID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectStatusID As Integer?
    ''' <summary>
    ''' A history number shared in name with tblSchedule.
    ''' </summary>
    <Column(Storage:="_fldHistoryID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldHistoryID As Integer?
    ''' <summary>
    ''' Source and source number integers.
    ''' </summary>
    <Column(Storage:="_fldTimeCardSource", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSource As Integer?
    <Column(Storage:="_fldTimeCardSourceID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardSourceID As Integer?
    ''' <summary>
    ''' An imported flag and an import date.
    ''' </summary>
    <Column(Storage:="_fldImported", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldImported As Boolean?
    <Column(Storage:="_fldImportDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldImportDate As Date?
    ''' <summary>
    ''' Staff cost and staff rate as Double?.
    ''' </summary>
    <Column(Storage:="_fldTimeCardStaffCost", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardStaffCost As Double?
    ''' <summary>
    ''' The editing staff number.
    ''' </summary>
    <Column(Storage:="_fldStaffEditingID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldStaffEditingID As Integer?
    ''' <summary>
    ''' The modification stamp pair.
    ''' </summary>
    <Column(Storage:="_fldModifiedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedDate As Date?
    <Column(Storage:="_fldModifiedBy", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedBy As Integer?
    <Column(Storage:="_fldTimeCardStaffRate", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardStaffRate As Double?
    ''' <summary>
    ''' Payable and sent-to-payable flags; payable time is a Double? further down.
    ''' </summary>
    <Column(Storage:="_fldTimeCardPayable", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardPayable As Boolean?
    <Column(Storage:="_fldSentToPayable", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSentToPayable As Boolean?
    ''' <summary>
    ''' A 255-character error description.
    ''' </summary>
    <Column(Storage:="_fldQBErrorDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBErrorDescription As String
    ''' <summary>
    ''' Bill number, bill line and bill time.
    ''' </summary>
    <Column(Storage:="_fldBillID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillID As Integer?
    <Column(Storage:="_fldBillLineID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillLineID As Integer?
    <Column(Storage:="_fldBillDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillDateTime As Date?
    <Column(Storage:="_fldTimeCardPayableTime", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTimeCardPayableTime As Double?
    ''' <summary>
    ''' An event status number.
    ''' </summary>
    <Column(Storage:="_fldEventStatusID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEventStatusID As Integer?
    ''' <summary>
    ''' A three-state taxable flag.
    ''' </summary>
    <Column(Storage:="_fldIsTaxable", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldIsTaxable As Boolean?
    ''' <summary>
    ''' Audit text and the fldQBDirty flag end the row.
    ''' </summary>
    <Column(Storage:="_fldAudit", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAudit As String
    <Column(Storage:="_fldQBDirty", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBDirty As Boolean?
End Class

<Table(Name:="dbo.tblTimeCardExpenses")> _
Partial Public Class tblTimeCardExpense
    ''' <summary>
    ''' Identity key of the expense row.
    ''' </summary>
    <Column(Storage:="_fldTCExpenseID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldTCExpenseID As Integer
    ''' <summary>
    ''' A three-state reimburse flag.
    ''' </summary>
    <Column(Storage:="_fldTCExpenseReimburse", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCExpenseReimburse As Boolean?
    ''' <summary>
    ''' A nullable invoice code number.
    ''' </summary>
    <Column(Storage:="_fldTCExpenseInvoiceCodeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCExpenseInvoiceCodeID As Integer?
    ''' <summary>
    ''' The time card number this expense belongs to, unassociated.
    ''' </summary>
    <Column(Storage:="_fldTCExpenseTimeCardID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCExpenseTimeCardID As Integer?
    ''' <summary>
    ''' A 255-character description.
    ''' </summary>
    <Column(Storage:="_fldTCExpenseDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCExpenseDesc As String
    ''' <summary>
    ''' Money maps to Decimal?. In VB, adding a Decimal to a Double such as fldTimeCardBillableRate
    ''' gives a Double, so the sum loses the Decimal's exactness.
    ''' </summary>
    <Column(Storage:="_fldTCExpenseAmount", DbType:="Money", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCExpenseAmount As Decimal?
    ''' <summary>
    ''' A nullable expense code number.
    ''' </summary>
    <Column(Storage:="_fldTCExpenseCodeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCExpenseCodeID As Integer?
    ''' <summary>
    ''' A three-state billable flag.
    ''' </summary>
    <Column(Storage:="_fldTCExpenseBillable", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCExpenseBillable As Boolean?
End Class

<Table(Name:="dbo.tblTimeCardMileage")> _
Partial Public Class tblTimeCardMileage
    ''' <summary>
    ''' Identity key of the mileage row.
    ''' </summary>
    <Column(Storage:="_fldTCMileageID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldTCMileageID As Integer
    ''' <summary>
    ''' A flat rate as Double?.
    ''' </summary>
    <Column(Storage:="_fldTCMileageFlatRate", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCMileageFlatRate As Double?
    ''' <summary>
    ''' Billable and reimbursable flags.
    ''' </summary>
    <Column(Storage:="_fldTCMileageBillable", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCMileageBillable As Boolean?
    <Column(Storage:="_fldTCMileageReimbursable", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCMileageReimbursable As Boolean?
    ''' <summary>
    ''' The time card number, unassociated.
    ''' </summary>
    <Column(Storage:="_fldTCMileageTimeCardID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCMileageTimeCardID As Integer?
    ''' <summary>
    ''' Start, stop and total are integers. Nothing here keeps the total equal to stop minus start.
    ''' </summary>
    <Column(Storage:="_fldTCMileageStart", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCMileageStart As Integer?
    <Column(Storage:="_fldTCMileageStop", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCMileageStop As Integer?
    <Column(Storage:="_fldTCMileageTotal", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCMileageTotal As Integer?
    ''' <summary>
    ''' Cost per mile as Double?. fldTCMileageTotal * fldTCMileageCostPerMile gives Double?, so 120
    ''' * 0.5 is 60.0, and the result is Nothing when either is Nothing.
    ''' </summary>
    <Column(Storage:="_fldTCMileageCostPerMile", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTCMileageCostPerMile As Double?
End Class

<Table(Name:="dbo.tblToDo")> _
Partial Public Class tblToDo
    ''' <summary>
    ''' Identity key of the to-do.
    ''' </summary>
    <Column(Storage:="_fldToDoID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldToDoID As Integer
    ''' <summary>
    ''' OtherKey of tblContact.tblToDos.
    ''' </summary>
    <Column(Storage:="_fldToDoContactID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoContactID As Integer?
    ''' <summary>
    ''' A nullable priority.
    ''' </summary>
    <Column(Storage:="_fldToDoPriority", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoPriority As Integer?
    ''' <summary>
    ''' Bit NOT NULL maps to Boolean, so a new to-do starts as not completed.
    ''' </summary>
    <Column(Storage:="_fldToDoCompleted", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoCompleted As Boolean
    ''' <summary>
    ''' Completed date and staff number are nullable and not tied to fldToDoCompleted.
    ''' </summary>
    <Column(Storage:="_fldToDoCompletedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoCompletedDate As Date?
    <Column(Storage:="_fldToDoCompletedStaffID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoCompletedStaffID As Integer?
    ''' <summary>
    ''' Popup flag and reminder on/time/unit/value settings.
    ''' </summary>
    <Column(Storage:="_fldToDoPopup", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoPopup As Boolean?
    <Column(Storage:="_fldToDoReminderOn", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoReminderOn As Boolean?
    <Column(Storage:="_fldToDoReminderDateTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoReminderDateTime As Date?
    <Column(Storage:="_fldToDoReminderUnit", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoReminderUnit As Integer?
    <Column(Storage:="_fldToDoReminderValue", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoReminderValue As Integer?
    ''' <summary>
    ''' The modification stamp pair.
    ''' </summary>
    <Column(Storage:="_fldModifiedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedDate As Date?
    <Column(Storage:="_fldModifiedBy", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldModifiedBy As Integer?
    ''' <summary>
    ''' A nullable employee number.
    ''' </summary>
    <Column(Storage:="_fldToDoEmployeeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoEmployeeID As Integer?
    ''' <summary>
    ''' Separate date and time columns.
    ''' </summary>
    <Column(Storage:="_fldToDoDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoDate As Date?
    <Column(Storage:="_fldToDoTime", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoTime As Date?
    ''' <summary>
    ''' Subject and the fldToDoFor text.
    ''' </summary>
    <Column(Storage:="_fldToDoSubject", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoSubject As String
    <Column(Storage:="_fldToDoFor", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoFor As String
    ''' <summary>
    ''' Unlimited notes.
    ''' </summary>
    <Column(Storage:="_fldToDoNotes", DbType:="NVarChar(MAX)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldToDoNotes As String
    ''' <summary>
    ''' The creation date ends the row.
    ''' </summary>
    <Column(Storage:="_fldCreatedDate", DbType:="DateTime", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCreatedDate As Date?
End Class

<Table(Name:="dbo.valTblBusinessRelationships")> _
Partial Public Class valTblBusinessRelationship
    ''' <summary>
    ''' Identity key of the business relationship lookup.
    ''' </summary>
    <Column(Storage:="_fldBusinessRelationID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldBusinessRelationID As Integer
    ''' <summary>
    ''' The description text.
    ''' </summary>
    <Column(Storage:="_fldBusinessRelationDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBusinessRelationDesc As String
    ''' <summary>
    ''' A Double sort key.
    ''' </summary>
    <Column(Storage:="_fldSortOrder", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSortOrder As Double?
    ''' <summary>
    ''' Notes are capped at 255 here, unlike the MAX notes on the main tables.
    ''' </summary>
    <Column(Storage:="_fldNotes", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldNotes As String
    ''' <summary>
    ''' The current flag is three-state, so a filter fldCurrent = True skips NULL rows.
    ''' </summary>
    <Column(Storage:="_fldCurrent", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCurrent As Boolean?
End Class

<Table(Name:="dbo.valTblContactCustom1")> _
Partial Public Class valTblContactCustom1
    ''' <summary>
    ''' Identity key, fldCustomID.
    ''' </summary>
    <Column(Storage:="_fldCustomID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldCustomID As Integer
    ''' <summary>
    ''' Description text and the three-state fldCurrent flag.
    ''' </summary>
    <Column(Storage:="_fldCustomDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCustomDescription As String
    <Column(Storage:="_fldCurrent", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCurrent As Boolean?
End Class

<Table(Name:="dbo.valTblContactCustom2")> _
Partial Public Class valTblContactCustom2
    ''' <summary>
    ''' The same columns as valTblContactCustom1, declared in a different order.
    ''' </summary>
    <Column(Storage:="_fldCustomID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldCustomID As Integer
    <Column(Storage:="_fldCurrent", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCurrent As Boolean?
    <Column(Storage:="_fldCustomDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCustomDescription As String
End Class

<Table(Name:="dbo.valTblContactTypes")> _
Partial Public Class valTblContactType
    ''' <summary>
    ''' Identity key; tblContact.fldContactTypeID holds values of this kind.
    ''' </summary>
    <Column(Storage:="_fldContactTypeID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldContactTypeID As Integer
    ''' <summary>
    ''' The type text.
    ''' </summary>
    <Column(Storage:="_fldContactType", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldContactType As String
End Class

<Table(Name:="dbo.valTblCountries")> _
Partial Public Class valTblCountry
    ''' <summary>
    ''' Identity key. tblContact stores its country as text, not as this number.
    ''' </summary>
    <Column(Storage:="_fldCountryID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldCountryID As Integer
    ''' <summary>
    ''' The country name.
    ''' </summary>
    <Column(Storage:="_fldCountryName", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCountryName As String
End Class

<Table(Name:="dbo.valtblEntityTypes")> _
Partial Public Class valTblEntityType
    ''' <summary>
    ''' Identity key; tblContact.fldEntityTypeID holds values of this kind.
    ''' </summary>
    <Column(Storage:="_fldEntityTypeID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldEntityTypeID As Integer
    ''' <summary>
    ''' The entity type text.
    ''' </summary>
    <Column(Storage:="_fldEntityType", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldEntityType As String
End Class

<Table(Name:="dbo.valTblFileTypes")> _
Partial Public Class valTblFileType
    ''' <summary>
    ''' Identity key of the file type.
    ''' </summary>
    <Column(Storage:="_fldFileTypeID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldFileTypeID As Integer
    ''' <summary>
    ''' Description and current flag.
    ''' </summary>
    <Column(Storage:="_fldFileTypeDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFileTypeDescription As String
    <Column(Storage:="_fldCurrent", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCurrent As Boolean?
    ''' <summary>
    ''' A file type number separate from the identity key.
    ''' </summary>
    <Column(Storage:="_fldFileTypeNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldFileTypeNumber As Integer?
    ''' <summary>
    ''' Archive intervals in months and years, as separate integers.
    ''' </summary>
    <Column(Storage:="_fldDocumentArchiveMonthInterval", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentArchiveMonthInterval As Integer?
    <Column(Storage:="_fldDocumentArchiveYearInterval", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDocumentArchiveYearInterval As Integer?
End Class

<Table(Name:="dbo.valTblGLAccounts")> _
Partial Public Class valTblGLAccount
    ''' <summary>
    ''' Identity key, fldGLID.
    ''' </summary>
    <Column(Storage:="_fldGLID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldGLID As Integer
    ''' <summary>
    ''' Description and current flag.
    ''' </summary>
    <Column(Storage:="_fldGLDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldGLDescription As String
    <Column(Storage:="_fldCurrent", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCurrent As Boolean?
End Class

<Table(Name:="dbo.valTblInvoiceClosings")> _
Partial Public Class valTblInvoiceClosing
    ''' <summary>
    ''' Identity key of the closing.
    ''' </summary>
    <Column(Storage:="_fldInvoiceClosingID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldInvoiceClosingID As Integer
    ''' <summary>
    ''' Title and closing text.
    ''' </summary>
    <Column(Storage:="_fldInvoiceClosingTitle", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceClosingTitle As String
    <Column(Storage:="_fldInvoiceClosing", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceClosing As String
End Class

<Table(Name:="dbo.valTblInvoiceHeadings")> _
Partial Public Class valTblInvoiceHeading
    ''' <summary>
    ''' Identity key of the heading.
    ''' </summary>
    <Column(Storage:="_fldInvoiceHeadingID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldInvoiceHeadingID As Integer
    ''' <summary>
    ''' Title and heading text.
    ''' </summary>
    <Column(Storage:="_fldInvoiceHeadingTitle", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceHeadingTitle As String
    <Column(Storage:="_fldInvoiceHeading", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceHeading As String
End Class

<Table(Name:="dbo.valTblInvoiceStatus")> _
Partial Public Class valTblInvoiceStatus
    ''' <summary>
    ''' Identity key; the OtherKey of tblInvoice.valTblInvoiceStatus.
    ''' </summary>
    <Column(Storage:="_fldInvoiceStatusID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldInvoiceStatusID As Integer
    ''' <summary>
    ''' The description allows only 50 characters.
    ''' </summary>
    <Column(Storage:="_fldInvoiceStatusDesc", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldInvoiceStatusDesc As String
End Class

<Table(Name:="dbo.valTblLocations")> _
Partial Public Class valTblLocation
    ''' <summary>
    ''' Identity key of the location.
    ''' </summary>
    <Column(Storage:="_fldLocationID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldLocationID As Integer
    ''' <summary>
    ''' Description, current flag and type text.
    ''' </summary>
    <Column(Storage:="_fldLocationDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLocationDesc As String
    <Column(Storage:="_fldCurrent", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCurrent As Boolean?
    <Column(Storage:="_fldLocationType", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldLocationType As String
    ''' <summary>
    ''' A Double sort order and an integer capacity.
    ''' </summary>
    <Column(Storage:="_fldSortOrder", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSortOrder As Double?
    <Column(Storage:="_fldCapacity", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCapacity As Integer?
End Class

<Table(Name:="dbo.valTblPayPeriods")> _
Partial Public Class valTblPayPeriod
    ''' <summary>
    ''' Identity key of the pay period.
    ''' </summary>
    <Column(Storage:="_fldPayPeriodID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldPayPeriodID As Integer
    ''' <summary>
    ''' The description text.
    ''' </summary>
    <Column(Storage:="_fldPayPeriodDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPayPeriodDesc As String
End Class

<Table(Name:="dbo.valtblProfessions")> _
Partial Public Class valTblProfession
    ''' <summary>
    ''' Identity key; tblContact.fldProfessionID holds values of this kind.
    ''' </summary>
    <Column(Storage:="_fldProfessionID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldProfessionID As Integer
    ''' <summary>
    ''' Current flag and profession text.
    ''' </summary>
    <Column(Storage:="_fldCurrent", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCurrent As Boolean?
    <Column(Storage:="_fldProfession", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProfession As String
End Class

<Table(Name:="dbo.valTblProjectDescriptions")> _
Partial Public Class valTblProjectDescription
    ''' <summary>
    ''' Identity key, fldProjectDescID, which differs from tblProject.fldProjectDescriptionID by
    ''' name.
    ''' </summary>
    <Column(Storage:="_fldProjectDescID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldProjectDescID As Integer
    ''' <summary>
    ''' Int NOT NULL maps to Integer. A new row is inserted with 0 unless set, and a NULL in the
    ''' column would make loading throw.
    ''' </summary>
    <Column(Storage:="_fldProjectDescThirdDueDateDays", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDescThirdDueDateDays As Integer
    ''' <summary>
    ''' Estimate count and per-estimate month and day offsets are all non-nullable integers.
    ''' </summary>
    <Column(Storage:="_fldProjectDescEstimateCount", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDescEstimateCount As Integer
    <Column(Storage:="_fldProjectDesc1stEstimateMonths", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDesc1stEstimateMonths As Integer
    <Column(Storage:="_fldProjectDesc1stEstimateDays", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDesc1stEstimateDays As Integer
    <Column(Storage:="_fldProjectDesc2ndEstimateMonths", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDesc2ndEstimateMonths As Integer
    <Column(Storage:="_fldProjectDesc2ndEstimateDays", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDesc2ndEstimateDays As Integer
    <Column(Storage:="_fldProjectDesc3rdEstimateMonths", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDesc3rdEstimateMonths As Integer
    <Column(Storage:="_fldProjectDesc3rdEstimateDays", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDesc3rdEstimateDays As Integer
    <Column(Storage:="_fldProjectDesc4thEstimateMonths", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDesc4thEstimateMonths As Integer
    <Column(Storage:="_fldProjectDesc4thEstimateDays", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDesc4thEstimateDays As Integer
    ''' <summary>
    ''' The current flag here is Bit NOT NULL, unlike the nullable fldCurrent on other lookups.
    ''' </summary>
    <Column(Storage:="_fldCurrent", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCurrent As Boolean
    ''' <summary>
    ''' A 255-character key string.
    ''' </summary>
    <Column(Storage:="_fldKey", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldKey As String
    ''' <summary>
    ''' FYE, skip-days-off, tax year and offsets settings are mostly non-nullable.
    ''' </summary>
    <Column(Storage:="_fldUseFYE", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUseFYE As Boolean
    <Column(Storage:="_fldSkipDaysOff", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSkipDaysOff As Integer
    <Column(Storage:="_fldTaxYearFlag", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldTaxYearFlag As Boolean
    <Column(Storage:="_fldUseOffsets", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUseOffsets As Boolean
    ''' <summary>
    ''' Status group and order options are non-nullable flags.
    ''' </summary>
    <Column(Storage:="_fldProjectUseStatusGroups", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectUseStatusGroups As Boolean
    <Column(Storage:="_fldProjectEnforceStatusOrder", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectEnforceStatusOrder As Boolean
    <Column(Storage:="_fldProjectAllowMultipleStatuses", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectAllowMultipleStatuses As Boolean
    <Column(Storage:="_fldProjectCreateStatusGroups", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectCreateStatusGroups As Boolean
    ''' <summary>
    ''' Default status number and options source, both non-nullable.
    ''' </summary>
    <Column(Storage:="_fldProjectDefaultStatusID", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDefaultStatusID As Integer
    <Column(Storage:="_fldProjectStatusOptionsSource", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectStatusOptionsSource As Integer
    ''' <summary>
    ''' Default budget hours are an Integer, while dollars and fee are Double.
    ''' </summary>
    <Column(Storage:="_fldDefaultBudgetHours", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDefaultBudgetHours As Integer
    <Column(Storage:="_fldDefaultBudgetDollars", DbType:="Float NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDefaultBudgetDollars As Double
    <Column(Storage:="_fldDefaultBudgetFee", DbType:="Float NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDefaultBudgetFee As Double
    ''' <summary>
    ''' The description text is nullable.
    ''' </summary>
    <Column(Storage:="_fldProjectDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDescription As String
    ''' <summary>
    ''' A default work code, non-nullable, so a new row defaults to 0.
    ''' </summary>
    <Column(Storage:="_fldDefaultWorkCodeID", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldDefaultWorkCodeID As Integer
    ''' <summary>
    ''' The auto-fill flag.
    ''' </summary>
    <Column(Storage:="_fldAutoFillStatusBegin", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldAutoFillStatusBegin As Boolean
    ''' <summary>
    ''' Billing description and project billing flag.
    ''' </summary>
    <Column(Storage:="_fldBillingDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldBillingDesc As String
    <Column(Storage:="_fldUseProjectBilling", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUseProjectBilling As Boolean
    ''' <summary>
    ''' fldQBListID, fldQBErrorDescription and a non-nullable fldQBDirty.
    ''' </summary>
    <Column(Storage:="_fldQBListID", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBListID As String
    <Column(Storage:="_fldQBErrorDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBErrorDescription As String
    <Column(Storage:="_fldQBDirty", DbType:="Bit NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBDirty As Boolean
    ''' <summary>
    ''' Description type and due date count, both non-nullable.
    ''' </summary>
    <Column(Storage:="_fldProjectDescType", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDescType As Integer
    <Column(Storage:="_fldProjectDescDueDateCount", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDescDueDateCount As Integer
    ''' <summary>
    ''' Due date months are Double, so a value such as 1.5 is allowed, while the estimate months
    ''' above are integers.
    ''' </summary>
    <Column(Storage:="_fldProjectDescFirstDueDateMonths", DbType:="Float NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDescFirstDueDateMonths As Double
    ''' <summary>
    ''' Day offsets for the first and second due dates are integers; the third's days were declared
    ''' earlier.
    ''' </summary>
    <Column(Storage:="_fldProjectDescFirstDueDateDays", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDescFirstDueDateDays As Integer
    <Column(Storage:="_fldProjectDescSecondDueDateMonths", DbType:="Float NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDescSecondDueDateMonths As Double
    <Column(Storage:="_fldProjectDescSecondDueDateDays", DbType:="Int NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDescSecondDueDateDays As Integer
    <Column(Storage:="_fldProjectDescThirdDueDateMonths", DbType:="Float NOT NULL", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectDescThirdDueDateMonths As Double
    ''' <summary>
    ''' lngReoccurValue and bolTaxProject are nullable, unlike most of this class.
    ''' </summary>
    <Column(Storage:="_lngReoccurValue", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property lngReoccurValue As Integer?
    <Column(Storage:="_bolTaxProject", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property bolTaxProject As Boolean?
End Class

<Table(Name:="dbo.valtblProjectStatuses")> _
Partial Public Class valTblProjectStatus
    ''' <summary>
    ''' Identity key of the project status description.
    ''' </summary>
    <Column(Storage:="_fldProjectStatusDescID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldProjectStatusDescID As Integer
    ''' <summary>
    ''' The description text.
    ''' </summary>
    <Column(Storage:="_fldProjectStatusDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldProjectStatusDesc As String
End Class

<Table(Name:="dbo.valTblReminderUnits")> _
Partial Public Class valTblReminderUnit
    ''' <summary>
    ''' Identity key of the reminder unit.
    ''' </summary>
    <Column(Storage:="_fldReminderUnitID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldReminderUnitID As Integer
    ''' <summary>
    ''' The unit description.
    ''' </summary>
    <Column(Storage:="_fldReminderUnitDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldReminderUnitDesc As String
End Class

<Table(Name:="dbo.valTblScheduleColors")> _
Partial Public Class valTblScheduleColor
    ''' <summary>
    ''' Identity key of the colour row.
    ''' </summary>
    <Column(Storage:="_fldScheduleColorID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldScheduleColorID As Integer
    ''' <summary>
    ''' The colour number is stored as text.
    ''' </summary>
    <Column(Storage:="_fldScheduleColorNumber", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleColorNumber As String
    ''' <summary>
    ''' Current flag and description.
    ''' </summary>
    <Column(Storage:="_fldCurrent", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCurrent As Boolean?
    <Column(Storage:="_fldScheduleColorDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldScheduleColorDescription As String
End Class

<Table(Name:="dbo.valTblWorkCodes")> _
Partial Public Class valTblWorkCode
    ''' <summary>
    ''' Identity key; other tables hold work code numbers of this kind without associations.
    ''' </summary>
    <Column(Storage:="_fldWorkCodeID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldWorkCodeID As Integer
    ''' <summary>
    ''' The unit price as Double?.
    ''' </summary>
    <Column(Storage:="_fldUnitPrice", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUnitPrice As Double?
    ''' <summary>
    ''' The short description; a long description appears further down.
    ''' </summary>
    <Column(Storage:="_fldWorkCodeDesc", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWorkCodeDesc As String
    ''' <summary>
    ''' A charge-client flag.
    ''' </summary>
    <Column(Storage:="_fldChargeClient", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldChargeClient As Boolean?
    ''' <summary>
    ''' A Double sort key.
    ''' </summary>
    <Column(Storage:="_fldSortOrder", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSortOrder As Double?
    ''' <summary>
    ''' fldQBDescription, fldQBDirty and account strings.
    ''' </summary>
    <Column(Storage:="_fldQBDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBDescription As String
    <Column(Storage:="_fldQBDirty", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBDirty As Boolean?
    <Column(Storage:="_fldARAccount", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldARAccount As String
    <Column(Storage:="_fldQBCostAccount", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBCostAccount As String
    <Column(Storage:="_fldQBAccount", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBAccount As String
    ''' <summary>
    ''' An error description and an error number.
    ''' </summary>
    <Column(Storage:="_fldQBErrorDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBErrorDescription As String
    <Column(Storage:="_fldQBErrorNumber", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBErrorNumber As Integer?
    ''' <summary>
    ''' Account description strings.
    ''' </summary>
    <Column(Storage:="_fldQBAccountDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBAccountDescription As String
    <Column(Storage:="_fldQBCostAccountDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBCostAccountDescription As String
    ''' <summary>
    ''' Unit number, taxable, single unit, pay staff and class list id.
    ''' </summary>
    <Column(Storage:="_fldUnitID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldUnitID As Integer?
    <Column(Storage:="_fldIsTaxable", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldIsTaxable As Boolean?
    <Column(Storage:="_fldSingleUnit", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldSingleUnit As Boolean?
    <Column(Storage:="_fldPayStaff", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPayStaff As Boolean?
    <Column(Storage:="_fldQuickBooksClassListID", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQuickBooksClassListID As String
    ''' <summary>
    ''' An edit sequence string.
    ''' </summary>
    <Column(Storage:="_fldQBEditSequence", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldQBEditSequence As String
    ''' <summary>
    ''' Paid time off and current flags.
    ''' </summary>
    <Column(Storage:="_fldPaidTimeOff", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldPaidTimeOff As Boolean?
    <Column(Storage:="_fldCurrent", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCurrent As Boolean?
    ''' <summary>
    ''' The numeric code and its sort key, both Double?.
    ''' </summary>
    <Column(Storage:="_fldWorkCodeNumeric", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWorkCodeNumeric As Double?
    <Column(Storage:="_fldWorkCodeNumericSort", DbType:="Float", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWorkCodeNumericSort As Double?
    ''' <summary>
    ''' A long description capped at 255.
    ''' </summary>
    <Column(Storage:="_fldWorkCodeLongDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWorkCodeLongDescription As String
    ''' <summary>
    ''' qbSalaryListID and qbHourlyListID allow 50 characters.
    ''' </summary>
    <Column(Storage:="_qbSalaryListID", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property qbSalaryListID As String
    <Column(Storage:="_qbHourlyListID", DbType:="NVarChar(50)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property qbHourlyListID As String
    ''' <summary>
    ''' The invoice code number ends the class.
    ''' </summary>
    <Column(Storage:="_fldWorkCodeInvoiceCodeID", DbType:="Int", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldWorkCodeInvoiceCodeID As Integer?
End Class

<Table(Name:="dbo.valtblContactCustom5")> _
Partial Public Class valtblContactCustom5
    ''' <summary>
    ''' Identity key; the class name keeps a lower-case t.
    ''' </summary>
    <Column(Storage:="_fldCustomID", AutoSync:=AutoSync.OnInsert, DbType:="Int NOT NULL IDENTITY", IsPrimaryKey:=True, IsDbGenerated:=True)> _
    Public Property fldCustomID As Integer
    ''' <summary>
    ''' Description and current flag, the same as valTblContactCustom1.
    ''' </summary>
    <Column(Storage:="_fldCustomDescription", DbType:="NVarChar(255)", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCustomDescription As String
    <Column(Storage:="_fldCurrent", DbType:="Bit", UpdateCheck:=UpdateCheck.Never)> _
    Public Property fldCurrent As Boolean?
End Class
