' Wraps one tblContact LINQ to SQL row in a Contact object that exposes the row's columns as typed
' properties. It copies the row's alternate contacts and dependants into wrapper lists when built
' from a row, and it queries relationships and billing-group members on demand through a fresh
' OfficeToolsDataContext. Column getters pass each column to nz with a per-type second argument.
' Column setters write straight back to the row and raise the HasChanged flag, so the ContactTable
' row is the shared state that every column property reads. Child-record properties such as
' Invoices wrap the row's association collections in new manager objects on each read. RefreshMe
' reloads the row from a caller's data context on a background thread, and Dispose empties the
' lists and drops the row. Option Strict Off lets narrowing and late-bound conversions compile,
' including passing the thread's Object start argument into OnRefreshMe's typed parameter.
Option Strict Off

''' <summary>
''' Contact holds a single row object and derives almost everything from it. The column properties
''' never cache values, so a change made to ContactTable from outside, for example by a refresh,
''' shows on the next read. Only AltContacts and Dependants are copied into lists at construction.
''' Relationships is filled each time it is read, and IsSelected is kept only in memory.
''' </summary>
Public Class Contact
    Implements IDisposable

    ''' <summary>
    ''' Backing row for every column property. It is assigned only through the ContactTable
    ''' property, so each assignment is counted as a change. Once Dispose sets it to Nothing, any
    ''' column getter or setter dereferences Nothing and throws NullReferenceException.
    ''' </summary>
    Private _ContactTable As tblContact
    ''' <summary>
    ''' Wrappers built from the row's tblAltContacts collection in the row constructor; the default
    ''' constructor leaves it empty. Nothing in this class copies items added here back into the
    ''' row's collection.
    ''' </summary>
    Private _AltContacts As New List(Of AltContact)
    ''' <summary>
    ''' Rebuilt from the database on every read of Relationships, so between reads it holds whatever
    ''' the last read or the setter left in it.
    ''' </summary>
    Private _Relationships As New List(Of ContactRelationship)
    ''' <summary>
    ''' Wrappers built from tblFamilyInfos in the row constructor and kept apart from the row, in
    ''' the same way as _AltContacts.
    ''' </summary>
    Private _Dependants As New List(Of ContactDependant)
    ''' <summary>
    ''' Set to True by each column setter and by the list setters, and never set back to False
    ''' anywhere in this class. Both constructors assign ContactTable through its setter, so a
    ''' freshly constructed Contact already reports HasChanged = True.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' Thread created with each instance but never started here. RefreshMe only checks IsAlive on
    ''' it, which is False for an unstarted thread, and then swaps in a new thread. After the first
    ''' refresh the field refers to the most recent refresh thread.
    ''' </summary>
    Dim thread As New System.Threading.Thread(AddressOf OnRefreshMe)

    ''' <summary>
    ''' Selection flag kept only in memory. It is not written to ContactTable and does not affect
    ''' HasChanged.
    ''' </summary>
    Private _IsSelected As Boolean = False

    ''' <summary>
    ''' Leaves AltContacts and Dependants empty, because this constructor never reads any child
    ''' collections. The ContactTable setter marks the new object as changed.
    ''' </summary>
    Public Sub New()
        'required for collections
        ContactTable = New tblContact
    End Sub

    ''' <summary>
    ''' Wraps an existing row C and copies its alternate-contact and family-info children into
    ''' wrapper lists. Enumerating these association collections can trigger LINQ to SQL deferred
    ''' loading. If C came from a data context, that context should still be open; GetBillingGroup
    ''' meets this by constructing inside its Using block.
    ''' </summary>
    Public Sub New(ByVal C As tblContact)
        ' Must come before the loops below, which read their children through Me.ContactTable. A
        ' Nothing C makes the first loop throw NullReferenceException.
        Me.ContactTable = C

        ' Ensures the list starts empty before one wrapper per child row is appended, in the
        ' collection's enumeration order.
        Me._AltContacts.Clear()
        Dim AltCont As tblAltContact
        Dim AltCon As AltContact
        ' A row with three tblAltContact children yields three AltContact entries. Children added
        ' to the row later are not reflected until a new Contact is built.
        For Each AltCont In Me.ContactTable.tblAltContacts
            AltCon = New AltContact(AltCont)
            Me._AltContacts.Add(AltCon)
        Next

        Me._Dependants.Clear()
        Dim FamInfo As tblFamilyInfo
        Dim Dep As ContactDependant
        ' Same pattern for dependants: one ContactDependant per tblFamilyInfo, built once here.
        ' RefreshMe does not rebuild this list, because it only reloads the contact row itself.
        For Each FamInfo In Me.ContactTable.tblFamilyInfos
            Dep = New ContactDependant(FamInfo)
            Me._Dependants.Add(Dep)
        Next

    End Sub

    ''' <summary>
    ''' Returns the live list, so callers may add or remove items directly. Such edits do not set
    ''' HasChanged; only replacing the whole list through the setter does.
    ''' </summary>
    Public Property AltContacts() As List(Of AltContact)
        Get
            Return Me._AltContacts
        End Get
        Set(ByVal value As List(Of AltContact))
            Me._AltContacts = value
            Me._HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Behaves like AltContacts: direct edits to the returned list leave HasChanged alone. Dispose
    ''' clears this same list object, which also empties any reference a caller kept.
    ''' </summary>
    Public Property Dependants() As List(Of ContactDependant)
        Get
            Return Me._Dependants
        End Get
        Set(ByVal value As List(Of ContactDependant))
            Me._Dependants = value
            Me._HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Each read queries again instead of returning cached data. It finds relationship rows where
    ''' this contact sits on exactly one side, wraps the usable ones as ContactRelationship objects,
    ''' and keeps only the first relationship per related company name. The cost is one query plus
    ''' whatever ContactRelationship's constructor does per row, so a loop should read this property
    ''' once into a local.
    ''' </summary>
    Public Property Relationships() As List(Of ContactRelationship)
        Get
            ' Clears the list object currently held in _Relationships, which may be one that a
            ' caller handed to the setter. That caller's list is emptied and then refilled with
            ' the database results.
            Me._Relationships.Clear()
            ' Uses a new context built from GetSQLConnectionString rather than any context the
            ' caller holds, so it sees the current database state. The context is disposed before
            ' the list is returned.
            Using db As New OfficeToolsDataContext(GetSQLConnectionString)
                ' The two halves exclude self-links: a row whose fldContact1 and fldContact2 both
                ' equal ContactID matches neither. For ContactID 12, rows (12, 40) and (40, 12)
                ' match, while (12, 12) does not.
                Dim RS = From x In db.tblRelationships _
                         Where (x.fldContact1 = Me.ContactID And _
                                x.fldContact2 <> Me.ContactID) _
                            Or _
                               (x.fldContact2 = Me.ContactID And _
                                x.fldContact1 <> Me.ContactID) _
                         Select x
                Dim Row As tblRelationship
                For Each Row In RS
                    ' Rows where nz yields 0 for the relationship type or for fldContact2 are
                    ' skipped before any ContactRelationship is built.
                    If nz(Row.fldRelationshipTypeID, 0) <> 0 _
                    And nz(Row.fldContact2, 0) <> 0 Then
                        ' ContactRelationship receives the relationship ID and this Contact. Its
                        ' Contact2 is what the duplicate check below compares, so that check
                        ' depends on how the constructor fills Contact2.
                        Dim R As New ContactRelationship(Row.fldRelationshipID, Me)
                        ' Relationships whose Contact2 comes back as Nothing are dropped. This
                        ' also keeps the CompanyName comparison below from dereferencing Nothing.
                        If R.Contact2 IsNot Nothing Then
                            Dim skip As Boolean = False
                            Dim CR As ContactRelationship
                            ' Linear duplicate scan over the relationships kept so far, keyed only
                            ' on Contact2.CompanyName. If rows for contacts 40 and 41 both give a
                            ' Contact2 named X, only the one read first is kept. Two Contact2
                            ' objects whose CompanyName values are both empty strings also count
                            ' as duplicates. The scan continues after a match, so the cost grows
                            ' with the square of the count.
                            For Each CR In Me._Relationships
                                If CR.Contact2.CompanyName = R.Contact2.CompanyName Then
                                    skip = True
                                End If
                            Next
                            If Not skip Then
                                Me._Relationships.Add(R)
                            End If
                        End If
                    End If
                Next
            End Using
            ' The returned list is the same object as _Relationships. A caller that keeps it will
            ' see it cleared and refilled on the next read, and emptied by Dispose.
            Return Me._Relationships
        End Get
        Set(ByVal value As List(Of ContactRelationship))
            ' The assigned list is kept only until the next read, which clears and refills it from
            ' the database. Nothing assigned here is written to the database by this class.
            Me._Relationships = value
            Me._HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Direct access to the underlying row, for code that needs columns that have no wrapper
    ''' property or that attaches the row to a data context. Writes made through the returned object
    ''' bypass HasChanged.
    ''' </summary>
    Public Property ContactTable() As tblContact
        Get
            Return _ContactTable
        End Get
        Set(ByVal value As tblContact)
            ' Replacing the row does not rebuild _AltContacts or _Dependants. After a different
            ' row is assigned, those lists still describe the old row until a new Contact is
            ' constructed.
            _ContactTable = value
            _HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Separate from IsDirty and from LINQ to SQL change tracking. It reflects only setters called
    ''' on this wrapper, including the ContactTable assignment made during construction.
    ''' </summary>
    Public ReadOnly Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    ''' <summary>
    ''' Boolean columns follow one shape: the getter passes the column to nz with False, and the
    ''' setter stores the value and sets _HasChanged. Assigning the same value again still counts as
    ''' a change, because no setter here compares the old and new values.
    ''' </summary>
    Public Property AccountingLabel() As Boolean
        Get
            Return nz(ContactTable.fldAccountingLabel, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldAccountingLabel = value
            _HasChanged = True
        End Set
    End Property


    Public Property AccountNumber() As String
        Get
            Return nz(ContactTable.fldAccountNumber, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldAccountNumber = value
            _HasChanged = True
        End Set
    End Property


    Public Property AddressLine1() As String
        Get
            Return nz(ContactTable.fldAddressLine1, "")
        End Get
        Set(ByVal value As String)
            ' Left cuts values longer than 45 characters to their first 45 before storage, so a
            ' 52-character line reads back as 45 characters. The getter does no length check of
            ' its own.
            ContactTable.fldAddressLine1 = Left(value, 45)
            _HasChanged = True
        End Set
    End Property


    Public Property AddressLine2() As String
        Get
            Return nz(ContactTable.fldAddressLine2, "")
        End Get
        Set(ByVal value As String)
            ' Same 45-character cut as AddressLine1, while AddressLine3 allows 50.
            ContactTable.fldAddressLine2 = Left(value, 45)
            _HasChanged = True
        End Set
    End Property


    Public Property AddressLine3() As String
        Get
            Return nz(ContactTable.fldAddressLine3, "")
        End Get
        Set(ByVal value As String)
            ' The limit here is 50, not 45. A 48-character third line is stored whole, whereas the
            ' same text assigned to AddressLine1 would lose its last 3 characters.
            ContactTable.fldAddressLine3 = Left(value, 50)
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' Age is its own column. Nothing in this class derives it from DOB, so the two can disagree
    ''' unless callers keep them in step.
    ''' </summary>
    Public Property Age() As Integer
        Get
            Return nz(ContactTable.fldAge, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldAge = value
            _HasChanged = True
        End Set
    End Property


    Public Property AssignedEmpID() As Integer
        Get
            Return nz(ContactTable.fldAssignedEmpID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldAssignedEmpID = value
            _HasChanged = True
        End Set
    End Property


    Public Property Audit() As String
        Get
            Return nz(ContactTable.fldAudit, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldAudit = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' Double columns pass 0 to nz. Unlike SalesTaxPercentage, no rounding is applied on read.
    ''' </summary>
    Public Property BeginningBalance() As Double
        Get
            Return nz(ContactTable.fldBeginningBalance, 0)
        End Get
        Set(ByVal value As Double)
            ContactTable.fldBeginningBalance = value
            _HasChanged = True
        End Set
    End Property


    Public Property Ben1() As Integer
        Get
            Return nz(ContactTable.fldBen1, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldBen1 = value
            _HasChanged = True
        End Set
    End Property


    Public Property Ben2() As Integer
        Get
            Return nz(ContactTable.fldBen2, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldBen2 = value
            _HasChanged = True
        End Set
    End Property


    Public Property BillingContactID() As Integer
        Get
            ' Unlike the other integer getters, the second argument to nz here is this contact's
            ' own ContactID rather than 0. GetBillingGroup filters on the stored
            ' fldBillingContactID column, not on this property, so that query ignores whatever
            ' this getter substitutes.
            Return nz(ContactTable.fldBillingContactID, ContactID)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldBillingContactID = value
            _HasChanged = True
        End Set
    End Property


    Public Property BillingManagerID() As Integer
        Get
            Return nz(ContactTable.fldBillingManagerID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldBillingManagerID = value
            _HasChanged = True
        End Set
    End Property


    Public Property BillingRateTierID() As Integer
        Get
            Return nz(ContactTable.fldBillingRateTierID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldBillingRateTierID = value
            _HasChanged = True
        End Set
    End Property


    Public Property BillingTierID() As Integer
        Get
            Return nz(ContactTable.fldBillingTierID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldBillingTierID = value
            _HasChanged = True
        End Set
    End Property


    Public Property BringDemo() As Boolean
        Get
            Return nz(ContactTable.fldBringDemo, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldBringDemo = value
            _HasChanged = True
        End Set
    End Property


    Public Property City() As String
        Get
            Return nz(ContactTable.fldCity, "")
        End Get
        Set(ByVal value As String)
            ' Cut to 50 characters on the way in; a 60-character city keeps its first 50.
            ContactTable.fldCity = Left(value, 50)
            _HasChanged = True
        End Set
    End Property


    Public Property ClientSince() As Date
        Get
            ' Date getters pass NullDate to nz, so code that tests for an unset date here should
            ' compare with NullDate, the value this class uses.
            Return nz(ContactTable.fldClientSince, NullDate)
        End Get
        Set(ByVal value As Date)
            ContactTable.fldClientSince = value
            _HasChanged = True
        End Set
    End Property


    Public Property CompanyID() As Integer
        Get
            Return nz(ContactTable.fldCompanyID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldCompanyID = value
            _HasChanged = True
        End Set
    End Property


    Public Property CompanyName() As String
        Get
            Return nz(ContactTable.fldCompanyName, "")
        End Get
        Set(ByVal value As String)
            ' Stored with a 60-character cut. CompanyName feeds two other members:
            ' DocumentManagementFolder builds a folder name from it, and the Relationships getter
            ' treats related contacts with equal CompanyName values as duplicates. Changing how
            ' names are stored affects both.
            ContactTable.fldCompanyName = Left(value, 60)
            _HasChanged = True
        End Set
    End Property


    Public Property ComputerServices() As Boolean
        Get
            Return nz(ContactTable.fldComputerServices, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldComputerServices = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactBankAddress() As String
        Get
            Return nz(ContactTable.fldContactBankAddress, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactBankAddress = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactBankBranch() As String
        Get
            Return nz(ContactTable.fldContactBankBranch, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactBankBranch = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactBankCity() As String
        Get
            Return nz(ContactTable.fldContactBankCity, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactBankCity = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactBankExt() As String
        Get
            Return nz(ContactTable.fldContactBankExt, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactBankExt = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactBankFax() As String
        Get
            Return nz(ContactTable.fldContactBankFax, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactBankFax = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactBankName() As String
        Get
            Return nz(ContactTable.fldContactBankName, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactBankName = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactBankPhone() As String
        Get
            Return nz(ContactTable.fldContactBankPhone, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactBankPhone = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactBankStateID() As Integer
        Get
            Return nz(ContactTable.fldContactBankStateID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldContactBankStateID = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' Bank and work zip codes are Integer columns, while ZipCode is a String. An integer keeps no
    ''' leading zeros, so a code entered as 01234 is held as 1234 and needs padding wherever it is
    ''' shown.
    ''' </summary>
    Public Property ContactBankZipCode() As Integer
        Get
            Return nz(ContactTable.fldContactBankZipCode, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldContactBankZipCode = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactEmployer() As String
        Get
            Return nz(ContactTable.fldContactEmployer, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactEmployer = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactExperience() As String
        Get
            Return nz(ContactTable.fldContactExperience, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactExperience = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' Read-only here. ContactID drives the Relationships query, GetBillingGroup, the EntryID
    ''' lookups and the BillingContactID substitution. For a contact built with the default
    ''' constructor, those all run with whatever nz yields for the unsaved row's fldContactID.
    ''' </summary>
    Public ReadOnly Property ContactID() As Integer
        Get
            Return nz(ContactTable.fldContactID, 0)
        End Get
    End Property


    Public Property ContactIncome() As Integer
        Get
            Return nz(ContactTable.fldContactIncome, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldContactIncome = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactJointIncome() As Integer
        Get
            Return nz(ContactTable.fldContactJointIncome, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldContactJointIncome = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactLifeInsurance() As Integer
        Get
            Return nz(ContactTable.fldContactLifeInsurance, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldContactLifeInsurance = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactLiquidAssets() As Integer
        Get
            Return nz(ContactTable.fldContactLiquidAssets, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldContactLiquidAssets = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactLivingTrust() As Boolean
        Get
            Return nz(ContactTable.fldContactLivingTrust, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldContactLivingTrust = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactMiddleInitial() As String
        Get
            Return nz(ContactTable.fldContactMiddleInitial, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactMiddleInitial = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactNetWorth() As Integer
        Get
            Return nz(ContactTable.fldContactNetWorth, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldContactNetWorth = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactObjective() As String
        Get
            Return nz(ContactTable.fldContactObjective, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactObjective = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactSpouseIncome() As Integer
        Get
            Return nz(ContactTable.fldContactSpouseIncome, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldContactSpouseIncome = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactSpouseTaxBracket() As Integer
        Get
            Return nz(ContactTable.fldContactSpouseTaxBracket, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldContactSpouseTaxBracket = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactSuppressPennies() As Boolean
        Get
            Return nz(ContactTable.fldContactSuppressPennies, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldContactSuppressPennies = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactTaxBracket() As Integer
        Get
            Return nz(ContactTable.fldContactTaxBracket, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldContactTaxBracket = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactTypeID() As Integer
        Get
            Return nz(ContactTable.fldContactTypeID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldContactTypeID = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactWorkAddress() As String
        Get
            Return nz(ContactTable.fldContactWorkAddress, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactWorkAddress = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactWorkCity() As String
        Get
            Return nz(ContactTable.fldContactWorkCity, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactWorkCity = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactWorkStateID() As Integer
        Get
            Return nz(ContactTable.fldContactWorkStateID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldContactWorkStateID = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactWorkSuite() As String
        Get
            Return nz(ContactTable.fldContactWorkSuite, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactWorkSuite = value
            _HasChanged = True
        End Set
    End Property


    Public Property ContactWorkZipCode() As Integer
        Get
            Return nz(ContactTable.fldContactWorkZipCode, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldContactWorkZipCode = value
            _HasChanged = True
        End Set
    End Property


    Public Property Country() As String
        Get
            Return nz(ContactTable.fldCountry, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldCountry = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' The default constructor does not fill CreatedBy or CreatedDate; callers set them explicitly.
    ''' </summary>
    Public Property CreatedBy() As Integer
        Get
            Return nz(ContactTable.fldCreatedBy, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldCreatedBy = value
            _HasChanged = True
        End Set
    End Property


    Public Property CreatedDate() As Date
        Get
            Return nz(ContactTable.fldCreatedDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ContactTable.fldCreatedDate = value
            _HasChanged = True
        End Set
    End Property


    Public Property CreditHold() As Boolean
        Get
            Return nz(ContactTable.fldCreditHold, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldCreditHold = value
            _HasChanged = True
        End Set
    End Property


    Public Property Current() As Boolean
        Get
            Return nz(ContactTable.fldCurrent, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldCurrent = value
            _HasChanged = True
        End Set
    End Property


    Public Property Custom1() As String
        Get
            Return nz(ContactTable.fldCustom1, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldCustom1 = value
            _HasChanged = True
        End Set
    End Property


    Public Property Custom2() As String
        Get
            Return nz(ContactTable.fldCustom2, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldCustom2 = value
            _HasChanged = True
        End Set
    End Property


    Public Property Custom3() As String
        Get
            Return nz(ContactTable.fldCustom3, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldCustom3 = value
            _HasChanged = True
        End Set
    End Property


    Public Property Custom4() As String
        Get
            Return nz(ContactTable.fldCustom4, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldCustom4 = value
            _HasChanged = True
        End Set
    End Property


    Public Property Custom5() As String
        Get
            Return nz(ContactTable.fldCustom5, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldCustom5 = value
            _HasChanged = True
        End Set
    End Property


    Public Property CustomerNumber() As String
        Get
            Return nz(ContactTable.fldCustomerNumber, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldCustomerNumber = value
            _HasChanged = True
        End Set
    End Property


    Public Property CustServPhone() As String
        Get
            Return nz(ContactTable.fldCustServPhone, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldCustServPhone = value
            _HasChanged = True
        End Set
    End Property


    Public Property DOB() As Date
        Get
            Return nz(ContactTable.fldDOB, NullDate)
        End Get
        Set(ByVal value As Date)
            ContactTable.fldDOB = value
            _HasChanged = True
        End Set
    End Property


    Public Property DOI() As Date
        Get
            Return nz(ContactTable.fldDOI, NullDate)
        End Get
        Set(ByVal value As Date)
            ContactTable.fldDOI = value
            _HasChanged = True
        End Set
    End Property


    Public Property DriverLicense() As String
        Get
            Return nz(ContactTable.fldDriverLicense, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldDriverLicense = value
            _HasChanged = True
        End Set
    End Property


    Public Property DriverLicenseExpDate() As Date
        Get
            Return nz(ContactTable.fldDriverLicenseExpDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ContactTable.fldDriverLicenseExpDate = value
            _HasChanged = True
        End Set
    End Property


    Public Property DriverLicenseIssueDate() As Date
        Get
            Return nz(ContactTable.fldDriverLicenseIssueDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ContactTable.fldDriverLicenseIssueDate = value
            _HasChanged = True
        End Set
    End Property


    Public Property DriverLicenseIssuingEntity() As String
        Get
            Return nz(ContactTable.fldDriverLicenseIssuingEntity, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldDriverLicenseIssuingEntity = value
            _HasChanged = True
        End Set
    End Property


    Public Property EDDNumber() As String
        Get
            Return nz(ContactTable.fldEDDNumber, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldEDDNumber = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' The getter trims spaces but the setter stores the value untouched. Assigning "  x  " leaves
    ''' the spaces in fldEmailAddress while this property reads back "x", and code that reads the
    ''' column directly sees the untrimmed text.
    ''' </summary>
    Public Property EmailAddress() As String
        Get
            Return Trim(nz(ContactTable.fldEmailAddress, ""))
        End Get
        Set(ByVal value As String)
            ContactTable.fldEmailAddress = value
            _HasChanged = True
        End Set
    End Property


    Public Property EmployeeID() As Integer
        Get
            Return nz(ContactTable.fldEmployeeID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldEmployeeID = value
            _HasChanged = True
        End Set
    End Property


    Public Property EntityTypeID() As Integer
        Get
            Return nz(ContactTable.fldEntityTypeID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldEntityTypeID = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' Not a column of ContactTable: the value is read and written through GetEntryID and
    ''' SetEntryID, keyed by olMappingsItemType.enContactItem and ContactID. The setter passes Now
    ''' as its fourth argument. Unlike the column setters, it leaves HasChanged unchanged.
    ''' </summary>
    Public Property EntryID() As String
        Get
            Return GetEntryID(olMappingsItemType.enContactItem, ContactID)
        End Get
        Set(ByVal value As String)
            SetEntryID(olMappingsItemType.enContactItem, ContactID, value, Now)
        End Set
    End Property


    Public Property EstimateLabel() As Boolean
        Get
            Return nz(ContactTable.fldEstimateLabel, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldEstimateLabel = value
            _HasChanged = True
        End Set
    End Property


    Public Property ExtraPhone1() As String
        Get
            Return nz(ContactTable.fldExtraPhone1, "")
        End Get
        Set(ByVal value As String)
            ' Phone setters run the input through FormatPhoneNumber before storing, so what reads
            ' back may differ in form from what was assigned. The getter returns the stored text
            ' as is.
            ContactTable.fldExtraPhone1 = FormatPhoneNumber(value)
            _HasChanged = True
        End Set
    End Property


    Public Property ExtraPhone1Desc() As String
        Get
            Return nz(ContactTable.fldExtraPhone1Desc, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldExtraPhone1Desc = value
            _HasChanged = True
        End Set
    End Property


    Public Property ExtraPhone2() As String
        Get
            Return nz(ContactTable.fldExtraPhone2, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldExtraPhone2 = FormatPhoneNumber(value)
            _HasChanged = True
        End Set
    End Property


    Public Property ExtraPhone2Desc() As String
        Get
            Return nz(ContactTable.fldextraPhone2Desc, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldextraPhone2Desc = value
            _HasChanged = True
        End Set
    End Property


    Public Property FaxPhone() As String
        Get
            Return nz(ContactTable.fldFaxPhone, "")
        End Get
        Set(ByVal value As String)
            ' FaxPhone is stored exactly as given, unlike MainPhone, HomePhone, WorkPhone,
            ' MobilePhone, IntPhone and the two extra phones. SalesPhone, CustServPhone,
            ' TechSupportPhone and Pager are also stored as given.
            ContactTable.fldFaxPhone = value
            _HasChanged = True
        End Set
    End Property


    Public Property FEIN() As String
        Get
            Return nz(ContactTable.fldFEIN, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldFEIN = value
            _HasChanged = True
        End Set
    End Property


    Public Property FirstName() As String
        Get
            Return nz(ContactTable.fldFirstName, "")
        End Get
        Set(ByVal value As String)
            ' First names are cut to 15 characters, so an 18-character first name keeps its first
            ' 15. LastName applies the same 15-character limit.
            ContactTable.fldFirstName = Left(value, 15)
            _HasChanged = True
        End Set
    End Property


    Public Property FormalName() As String
        Get
            Return nz(ContactTable.fldFormalName, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldFormalName = value
            _HasChanged = True
        End Set
    End Property


    Public Property FYEnding() As Date
        Get
            Return nz(ContactTable.fldFYEnding, NullDate)
        End Get
        Set(ByVal value As Date)
            ContactTable.fldFYEnding = value
            _HasChanged = True
        End Set
    End Property


    Public Property Gender() As Integer
        Get
            Return nz(ContactTable.fldGender, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldGender = value
            _HasChanged = True
        End Set
    End Property


    Public Property GreenCard() As String
        Get
            Return nz(ContactTable.fldGreenCard, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldGreenCard = value
            _HasChanged = True
        End Set
    End Property


    Public Property GreenCardExpDate() As Date
        Get
            Return nz(ContactTable.fldGreenCardExpDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ContactTable.fldGreenCardExpDate = value
            _HasChanged = True
        End Set
    End Property


    Public Property GreenCardIssueDate() As Date
        Get
            Return nz(ContactTable.fldGreenCardIssueDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ContactTable.fldGreenCardIssueDate = value
            _HasChanged = True
        End Set
    End Property


    Public Property GreenCardIssuingEntity() As String
        Get
            Return nz(ContactTable.fldGreenCardIssuingEntity, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldGreenCardIssuingEntity = value
            _HasChanged = True
        End Set
    End Property


    Public Property Guarantor() As String
        Get
            Return nz(ContactTable.fldGuarantor, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldGuarantor = value
            _HasChanged = True
        End Set
    End Property


    Public Property HomePhone() As String
        Get
            Return nz(ContactTable.fldHomePhone, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldHomePhone = FormatPhoneNumber(value)
            _HasChanged = True
        End Set
    End Property


    Public Property IndustryID() As Integer
        Get
            Return nz(ContactTable.fldIndustryID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldIndustryID = value
            _HasChanged = True
        End Set
    End Property


    Public Property IntPhone() As String
        Get
            Return nz(ContactTable.fldIntPhone, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldIntPhone = FormatPhoneNumber(value)
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceBillingAddressSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceBillingAddress, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceBillingAddress = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' Many invoice settings come as a value column plus an integer Source column. This class
    ''' stores both as given and does not interpret the Source values or choose between the pair.
    ''' </summary>
    Public Property InvoiceBalanceDueDescSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceBalanceDueDescSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceBalanceDueDescSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceBillingAddress() As String
        Get
            Return nz(ContactTable.fldInvoiceBillingAddress, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldInvoiceBillingAddress = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceClosingSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceClosingSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceClosingSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultBalanceDueDesc() As String
        Get
            Return nz(ContactTable.fldinvoiceDefaultBalanceDueDesc, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldinvoiceDefaultBalanceDueDesc = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultClosingParagraph() As String
        Get
            Return nz(ContactTable.fldInvoiceDefaultClosingParagraph, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldInvoiceDefaultClosingParagraph = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultDescParagraph() As String
        Get
            Return nz(ContactTable.fldInvoiceDefaultDescParagraph, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldInvoiceDefaultDescParagraph = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultDiscountDesc() As String
        Get
            Return nz(ContactTable.fldInvoiceDefaultDiscountDesc, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldInvoiceDefaultDiscountDesc = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultEmailFormat() As Integer
        Get
            Return nz(ContactTable.fldInvoiceDefaultEmailFormat, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceDefaultEmailFormat = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultEmailSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceDefaultEmailSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceDefaultEmailSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultHeaderParagraph() As String
        Get
            Return nz(ContactTable.fldInvoiceDefaultHeaderParagraph, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldInvoiceDefaultHeaderParagraph = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultIncludeExpense() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultIncludeExpense, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultIncludeExpense = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultIncludeExpenseNotes() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultIncludeExpenseNotes, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultIncludeExpenseNotes = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultIncludeExpenseNotesSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceDefaultIncludeExpenseNotesSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceDefaultIncludeExpenseNotesSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultLevelOfDetail() As Integer
        Get
            Return nz(ContactTable.fldInvoiceDefaultLevelofDetail, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceDefaultLevelofDetail = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultLongWorkCodes() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultLongWorkCodes, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultLongWorkCodes = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultPaymentDesc() As String
        Get
            Return nz(ContactTable.fldInvoiceDefaultPaymentDesc, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldInvoiceDefaultPaymentDesc = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultPrevBalanceDesc() As String
        Get
            Return nz(ContactTable.fldInvoiceDefaultPrevBalanceDesc, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldInvoiceDefaultPrevBalanceDesc = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultPrintAging() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultPrintAging, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultPrintAging = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultPrintColumns() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultPrintColumns, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultPrintColumns = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultPrintHours() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultPrintHours, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultPrintHours = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultPrintPrevBalancePayment() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultPrintPrevBalancePayment, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultPrintPrevBalancePayment = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultPrintRates() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultPrintRates, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultPrintRates = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultShowSubtotal() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultShowSubtotal, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultShowSubtotal = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultToBeEmailed() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultToBeEmailed, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultToBeEmailed = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultToBePrinted() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultToBePrinted, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultToBePrinted = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultTotalLineDesc() As String
        Get
            Return nz(ContactTable.fldInvoiceDefaultTotalLineDesc, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldInvoiceDefaultTotalLineDesc = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultTotalLineDescExp() As String
        Get
            Return nz(ContactTable.fldInvoiceDefaultTotalLineDescExp, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldInvoiceDefaultTotalLineDescExp = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultType() As Integer
        Get
            Return nz(ContactTable.fldInvoiceDefaultType, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceDefaultType = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultTypeNew() As Integer
        Get
            Return nz(ContactTable.fldInvoiceDefaultTypeNew, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceDefaultTypeNew = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultUseClosing() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultUseClosing, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultUseClosing = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultUseHeader() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultUseHeader, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultUseHeader = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultUseLetterhead() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultUseLetterHead, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultUseLetterHead = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultUseLetterheadGraphic() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceDefaultUseLetterheadGraphic, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceDefaultUseLetterheadGraphic = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDefaultZeroAmountDesc() As String
        Get
            Return nz(ContactTable.fldinvoiceDefaultZeroAmountDesc, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldinvoiceDefaultZeroAmountDesc = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDescSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceDescSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceDescSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceDiscountDescSource() As Integer
        Get
            Return nz(ContactTable.fldinvoiceDiscountDescSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldinvoiceDiscountDescSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceHeaderSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceHeaderSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceHeaderSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceIncludeExpenseSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceIncludeExpenseSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceIncludeExpenseSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceInlineExpenses() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceInlineExpenses, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceInlineExpenses = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceInlineExpensesSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceInlineExpensesSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceInlineExpensesSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceLongWorkCodesSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceLongWorkCodesSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceLongWorkCodesSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoicePaymentDescSource() As Integer
        Get
            Return nz(ContactTable.fldInvoicePaymentDescSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoicePaymentDescSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoicePrevBalanceDescSource() As Integer
        Get
            Return nz(ContactTable.fldInvoicePrevBalanceDescSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoicePrevBalanceDescSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoicePrintAgingSource() As Integer
        Get
            Return nz(ContactTable.fldInvoicePrintAgingSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoicePrintAgingSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoicePrintAmounts() As Boolean
        Get
            Return nz(ContactTable.fldInvoicePrintAmounts, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoicePrintAmounts = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoicePrintAmountsSource() As Integer
        Get
            Return nz(ContactTable.fldInvoicePrintAmountsSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoicePrintAmountsSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoicePrintColumnsSource() As Integer
        Get
            Return nz(ContactTable.fldInvoicePrintColumnsSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoicePrintColumnsSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoicePrintHoursSource() As Integer
        Get
            Return nz(ContactTable.fldInvoicePrintHoursSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoicePrintHoursSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoicePrintInvoiceNumberSource() As Integer
        Get
            Return nz(ContactTable.fldInvoicePrintInvoiceNumberSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoicePrintInvoiceNumberSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoicePrintPrevBalancePaymentSource() As Integer
        Get
            Return nz(ContactTable.fldInvoicePrintPrevBalancePaymentSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoicePrintPrevBalancePaymentSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoicePrintRatesSource() As Integer
        Get
            Return nz(ContactTable.fldInvoicePrintRatesSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoicePrintRatesSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoicePrintTimeCardNotes() As Boolean
        Get
            Return nz(ContactTable.fldInvoicePrintTimeCardNotes, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoicePrintTimeCardNotes = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoicePrintTimeCardNotesSource() As Integer
        Get
            Return nz(ContactTable.fldInvoicePrintTimeCardNotesSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoicePrintTimeCardNotesSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoicePrintWorkCodes() As Boolean
        Get
            Return nz(ContactTable.fldInvoicePrintWorkCodes, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoicePrintWorkCodes = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoicePrintWorkCodesSource() As Integer
        Get
            Return nz(ContactTable.fldInvoicePrintWorkCodesSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoicePrintWorkCodesSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceShowSubtotalSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceShowSubtotalSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceShowSubtotalSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceToBePrintedSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceToBePrintedSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceToBePrintedSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceTotalLineDescExpSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceTotalLineDescExpSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceTotalLineDescExpSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceTotalLineDescSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceTotalLineDescSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceTotalLineDescSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceTypeSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceTypeSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceTypeSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceUseClosingSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceUseClosingSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceUseClosingSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceUseHeaderSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceUseHeaderSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceUseHeaderSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceUseLetterheadGraphic() As Boolean
        Get
            Return nz(ContactTable.fldInvoiceUseLetterheadGraphic, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldInvoiceUseLetterheadGraphic = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceUseLetterheadGraphicSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceUseLetterheadGraphicSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceUseLetterheadGraphicSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceUseLetterheadSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceUseLetterheadSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceUseLetterheadSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property InvoiceZeroAmountDescSource() As Integer
        Get
            Return nz(ContactTable.fldInvoiceZeroAmountDescSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldInvoiceZeroAmountDescSource = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' The Is columns carry no fld prefix but are handled like the others. Setting IsArchived or
    ''' IsDeleted only changes the column value; neither Relationships nor GetBillingGroup filters
    ''' archived or deleted contacts out.
    ''' </summary>
    Public Property IsArchived() As Boolean
        Get
            Return nz(ContactTable.IsArchived, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.IsArchived = value
            _HasChanged = True
        End Set
    End Property


    Public Property IsDeleted() As Boolean
        Get
            Return nz(ContactTable.IsDeleted, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.IsDeleted = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' IsDirty is a stored column, distinct from HasChanged. Writing it also sets _HasChanged, but
    ''' no other setter touches IsDirty, so editing FirstName leaves IsDirty as it was.
    ''' </summary>
    Public Property IsDirty() As Boolean
        Get
            Return nz(ContactTable.IsDirty, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.IsDirty = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' Stored like any other flag. The default constructor does not set it, so a new Contact reads
    ''' whatever nz yields for an unset IsNew.
    ''' </summary>
    Public Property IsNew() As Boolean
        Get
            Return nz(ContactTable.IsNew, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.IsNew = value
            _HasChanged = True
        End Set
    End Property


    Public Property IsPrivate() As Boolean
        Get
            Return nz(ContactTable.IsPrivate, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.IsPrivate = value
            _HasChanged = True
        End Set
    End Property


    Public Property LastName() As String
        Get
            Return nz(ContactTable.fldLastName, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldLastName = Left(value, 15)
            _HasChanged = True
        End Set
    End Property


    Public Property LateChargeDescription() As String
        Get
            Return nz(ContactTable.fldLateChargeDescription, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldLateChargeDescription = value
            _HasChanged = True
        End Set
    End Property


    Public Property LateChargeDescriptionSource() As Integer
        Get
            Return nz(ContactTable.fldLateChargeDescriptionSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldLateChargeDescriptionSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property LateChargeEnable() As Boolean
        Get
            Return nz(ContactTable.fldLateChargeEnable, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldLateChargeEnable = value
            _HasChanged = True
        End Set
    End Property


    Public Property LateChargeEnableSource() As Integer
        Get
            Return nz(ContactTable.fldLateChargeEnableSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldLateChargeEnableSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property LateChargeFlatFee() As Double
        Get
            Return nz(ContactTable.fldLateChargeFlatFee, 0)
        End Get
        Set(ByVal value As Double)
            ContactTable.fldLateChargeFlatFee = value
            _HasChanged = True
        End Set
    End Property


    Public Property LateChargeInterestRate() As Double
        Get
            Return nz(ContactTable.fldLateChargeInterestRate, 0)
        End Get
        Set(ByVal value As Double)
            ContactTable.fldLateChargeInterestRate = value
            _HasChanged = True
        End Set
    End Property


    Public Property LateChargeType() As Integer
        Get
            Return nz(ContactTable.fldLateChargeType, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldLateChargeType = value
            _HasChanged = True
        End Set
    End Property


    Public Property LateChargeTypeSource() As Integer
        Get
            Return nz(ContactTable.fldLateChargeTypeSource, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldLateChargeTypeSource = value
            _HasChanged = True
        End Set
    End Property


    Public Property MainExtension() As String
        Get
            Return nz(ContactTable.fldMainExtension, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldMainExtension = value
            _HasChanged = True
        End Set
    End Property


    Public Property MainPhone() As String
        Get
            Return nz(ContactTable.fldMainPhone, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldMainPhone = FormatPhoneNumber(value)
            _HasChanged = True
        End Set
    End Property


    Public Property MaritalStatus() As String
        Get
            Return nz(ContactTable.fldMaritalStatus, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldMaritalStatus = value
            _HasChanged = True
        End Set
    End Property


    Public Property MarketingLabel() As Boolean
        Get
            Return nz(ContactTable.fldMarketingLabel, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldMarketingLabel = value
            _HasChanged = True
        End Set
    End Property


    Public Property MobilePhone() As String
        Get
            Return nz(ContactTable.fldMobilePhone, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldMobilePhone = FormatPhoneNumber(value)
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' No other setter updates ModifiedBy or ModifiedDate, so callers that want these kept current
    ''' must assign them along with their edits.
    ''' </summary>
    Public Property ModifiedBy() As Integer
        Get
            Return nz(ContactTable.fldModifiedBy, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldModifiedBy = value
            _HasChanged = True
        End Set
    End Property


    Public Property ModifiedDate() As Date
        Get
            Return nz(ContactTable.fldModifiedDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ContactTable.fldModifiedDate = value
            _HasChanged = True
        End Set
    End Property


    Public Property NetworkServices() As Boolean
        Get
            Return nz(ContactTable.fldNetworkServices, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldNetworkServices = value
            _HasChanged = True
        End Set
    End Property


    Public Property Notes() As String
        Get
            Return nz(ContactTable.fldNotes, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldNotes = value
            _HasChanged = True
        End Set
    End Property


    Public Property Occupation() As String
        Get
            Return nz(ContactTable.fldOccupation, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldOccupation = value
            _HasChanged = True
        End Set
    End Property


    Public Property OrganizerLabel() As Boolean
        Get
            Return nz(ContactTable.fldOrganizerLabel, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldOrganizerLabel = value
            _HasChanged = True
        End Set
    End Property


    Public Property OwnerID() As Integer
        Get
            Return nz(ContactTable.fldOwnerID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldOwnerID = value
            _HasChanged = True
        End Set
    End Property


    Public Property Pager() As String
        Get
            Return nz(ContactTable.fldPager, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldPager = value
            _HasChanged = True
        End Set
    End Property


    Public Property Passport() As String
        Get
            Return nz(ContactTable.fldPassport, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldPassport = value
            _HasChanged = True
        End Set
    End Property


    Public Property PassportExpDate() As Date
        Get
            Return nz(ContactTable.fldPassportExpDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ContactTable.fldPassportExpDate = value
            _HasChanged = True
        End Set
    End Property


    Public Property PassportIssueDate() As Date
        Get
            Return nz(ContactTable.fldPassportIssueDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ContactTable.fldPassportIssueDate = value
            _HasChanged = True
        End Set
    End Property


    Public Property PassportIssuingEntity() As String
        Get
            Return nz(ContactTable.fldPassportIssuingEntity, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldPassportIssuingEntity = value
            _HasChanged = True
        End Set
    End Property


    Public Property PaymentTermID() As Integer
        Get
            Return nz(ContactTable.fldPaymentTermID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldPaymentTermID = value
            _HasChanged = True
        End Set
    End Property


    Public Property PayrollLabel() As Boolean
        Get
            Return nz(ContactTable.fldPayrollLabel, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldPayrollLabel = value
            _HasChanged = True
        End Set
    End Property


    Public Property PersonalLabel() As Boolean
        Get
            Return nz(ContactTable.fldPersonalLabel, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldPersonalLabel = value
            _HasChanged = True
        End Set
    End Property


    Public Property PrintAs() As String
        Get
            Return nz(ContactTable.fldPrintAs, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldPrintAs = value
            _HasChanged = True
        End Set
    End Property


    Public Property PrinterServices() As Boolean
        Get
            Return nz(ContactTable.fldPrinterServices, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldPrinterServices = value
            _HasChanged = True
        End Set
    End Property


    Public Property PrintInvoiceNumber() As Boolean
        Get
            Return nz(ContactTable.fldPrintInvoiceNumber, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldPrintInvoiceNumber = value
            _HasChanged = True
        End Set
    End Property


    Public Property ProductLine1ID() As Integer
        Get
            Return nz(ContactTable.fldProductLine1ID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldProductLine1ID = value
            _HasChanged = True
        End Set
    End Property


    Public Property ProductLine2ID() As Integer
        Get
            Return nz(ContactTable.fldProductLine2ID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldProductLine2ID = value
            _HasChanged = True
        End Set
    End Property


    Public Property ProductLine3ID() As Integer
        Get
            Return nz(ContactTable.fldProductLine3ID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldProductLine3ID = value
            _HasChanged = True
        End Set
    End Property


    Public Property ProfessionID() As Integer
        Get
            Return nz(ContactTable.fldProfessionID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldProfessionID = value
            _HasChanged = True
        End Set
    End Property


    Public Property PurchasingInfo() As String
        Get
            Return nz(ContactTable.fldPurchasingInfo, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldPurchasingInfo = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' Like IsDirty, this flag is independent of HasChanged: changing other fields does not set it.
    ''' </summary>
    Public Property QBDirty() As Boolean
        Get
            Return nz(ContactTable.fldQBDirty, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldQBDirty = value
            _HasChanged = True
        End Set
    End Property


    Public Property QBEditSequence() As String
        Get
            Return nz(ContactTable.fldQBEditSequence, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldQBEditSequence = value
            _HasChanged = True
        End Set
    End Property


    Public Property QBErrorDescription() As String
        Get
            Return nz(ContactTable.fldQBErrorDescription, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldQBErrorDescription = value
            _HasChanged = True
        End Set
    End Property


    Public Property QBListID() As String
        Get
            Return nz(ContactTable.fldQBListID, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldQBListID = value
            _HasChanged = True
        End Set
    End Property


    Public Property ReferredBy() As Integer
        Get
            Return nz(ContactTable.fldReferredBy, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldReferredBy = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' These are columns of the contact row itself. The Relationships property does not read them;
    ''' it queries tblRelationships instead.
    ''' </summary>
    Public Property RelationshipID() As Integer
        Get
            Return nz(ContactTable.fldRelationshipID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldRelationshipID = value
            _HasChanged = True
        End Set
    End Property


    Public Property RelationshipTypeID() As Integer
        Get
            Return nz(ContactTable.fldRelationshipTypeID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldRelationshipTypeID = value
            _HasChanged = True
        End Set
    End Property


    Public Property ReviewEstimates() As Boolean
        Get
            Return nz(ContactTable.fldReviewEstimates, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldReviewEstimates = value
            _HasChanged = True
        End Set
    End Property


    Public Property SalesPhone() As String
        Get
            Return nz(ContactTable.fldSalesPhone, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldSalesPhone = value
            _HasChanged = True
        End Set
    End Property


    Public Property SalesTaxPercentage() As Double
        Get
            ' Rounds only on read, to four decimal places with Math.Round's default
            ' round-half-to-even rule. A stored 7.123456 reads as 7.1235, while the setter keeps
            ' full precision, so reading the value and writing it back changes the column.
            Return Math.Round(nz(ContactTable.fldSalesTaxPercentage, 0), 4)
        End Get
        Set(ByVal value As Double)
            ContactTable.fldSalesTaxPercentage = value
            _HasChanged = True
        End Set
    End Property


    Public Property SalesTaxReturnLabel() As Boolean
        Get
            Return nz(ContactTable.fldSalesTaxReturnLabel, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldSalesTaxReturnLabel = value
            _HasChanged = True
        End Set
    End Property


    Public Property Salutation() As String
        Get
            Return nz(ContactTable.fldSalutation, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldSalutation = value
            _HasChanged = True
        End Set
    End Property


    Public Property SendDemo() As Boolean
        Get
            Return nz(ContactTable.fldSendDemo, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldSendDemo = value
            _HasChanged = True
        End Set
    End Property


    Public Property SocialSecurityNum() As String
        Get
            Return nz(ContactTable.fldSocialSecurityNum, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldSocialSecurityNum = value
            _HasChanged = True
        End Set
    End Property


    Public Property SpeedDial() As String
        Get
            Return nz(ContactTable.fldSpeedDial, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldSpeedDial = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' Holds only an integer ID; unlike BillingContact, no Contact is loaded for it here.
    ''' </summary>
    Public Property SpouseID() As Integer
        Get
            Return nz(ContactTable.fldSpouseID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldSpouseID = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' State is an integer column, while StateID is a separate string column. StateName is derived
    ''' from State, not from StateID.
    ''' </summary>
    Public Property State() As Integer
        Get
            Return nz(ContactTable.fldState, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldState = value
            _HasChanged = True
        End Set
    End Property


    Public Property StateBoardNumber() As String
        Get
            Return nz(ContactTable.fldStateBoardNumber, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldStateBoardNumber = value
            _HasChanged = True
        End Set
    End Property


    Public Property StateID() As String
        Get
            Return nz(ContactTable.fldStateID, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldStateID = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' Computed on each read through GetStateName from the integer State, so it is never stored and
    ''' has no setter.
    ''' </summary>
    Public ReadOnly Property StateName() As String
        Get
            Return GetStateName(Me.State)
        End Get
    End Property


    Public Property SyncEmployeeID() As Integer
        Get
            Return nz(ContactTable.fldSyncEmployeeID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.fldSyncEmployeeID = value
            _HasChanged = True
        End Set
    End Property


    Public Property SyncToOutlook() As Boolean
        Get
            Return nz(ContactTable.fldSyncToOutlook, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldSyncToOutlook = value
            _HasChanged = True
        End Set
    End Property


    Public Property SyncToQuickBooks() As Boolean
        Get
            Return nz(ContactTable.fldSyncToQuickBooks, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldSyncToQuickBooks = value
            _HasChanged = True
        End Set
    End Property


    Public Property TaxLabel() As Boolean
        Get
            Return nz(ContactTable.fldTaxLabel, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldTaxLabel = value
            _HasChanged = True
        End Set
    End Property


    Public Property TaxPrepFee() As Double
        Get
            Return nz(ContactTable.fldTaxPrepFee, 0)
        End Get
        Set(ByVal value As Double)
            ContactTable.fldTaxPrepFee = value
            _HasChanged = True
        End Set
    End Property


    Public Property TechSupportPhone() As String
        Get
            Return nz(ContactTable.fldTechSupportPhone, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldTechSupportPhone = value
            _HasChanged = True
        End Set
    End Property


    Public Property Title() As String
        Get
            Return nz(ContactTable.fldTitle, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldTitle = value
            _HasChanged = True
        End Set
    End Property


    Public Property UD1Label() As Boolean
        Get
            Return nz(ContactTable.fldUD1Label, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldUD1Label = value
            _HasChanged = True
        End Set
    End Property


    Public Property UD2Label() As Boolean
        Get
            Return nz(ContactTable.fldUD2Label, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldUD2Label = value
            _HasChanged = True
        End Set
    End Property


    Public Property UD3Label() As Boolean
        Get
            Return nz(ContactTable.fldUD3Label, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldUD3Label = value
            _HasChanged = True
        End Set
    End Property


    Public Property UD4Label() As Boolean
        Get
            Return nz(ContactTable.fldUD4Label, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldUD4Label = value
            _HasChanged = True
        End Set
    End Property


    Public Property UD5Label() As Boolean
        Get
            Return nz(ContactTable.fldUD5Label, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldUD5Label = value
            _HasChanged = True
        End Set
    End Property


    Public Property UD6Label() As Boolean
        Get
            Return nz(ContactTable.fldUD6Label, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldUD6Label = value
            _HasChanged = True
        End Set
    End Property


    Public Property UD7Label() As Boolean
        Get
            Return nz(ContactTable.fldUD7Label, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldUD7Label = value
            _HasChanged = True
        End Set
    End Property


    Public Property UD8Label() As Boolean
        Get
            Return nz(ContactTable.fldUD8Label, False)
        End Get
        Set(ByVal value As Boolean)
            ContactTable.fldUD8Label = value
            _HasChanged = True
        End Set
    End Property


    Public Property UniqueID() As Integer
        Get
            Return nz(ContactTable.UniqueID, 0)
        End Get
        Set(ByVal value As Integer)
            ContactTable.UniqueID = value
            _HasChanged = True
        End Set
    End Property


    Public Property WebAddress() As String
        Get
            Return nz(ContactTable.fldWebAddress, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldWebAddress = value
            _HasChanged = True
        End Set
    End Property


    ''' <summary>
    ''' Reads and writes fldContactWorkAddress, the same column as ContactWorkAddress. The two
    ''' properties always show the same value, and setting either one marks the object changed.
    ''' </summary>
    Public Property WorkAddress() As String
        Get
            Return nz(ContactTable.fldContactWorkAddress, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldContactWorkAddress = value
            _HasChanged = True
        End Set
    End Property


    Public Property WorkExtension() As String
        Get
            Return nz(ContactTable.fldWorkExtension, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldWorkExtension = value
            _HasChanged = True
        End Set
    End Property


    Public Property WorkPhone() As String
        Get
            Return nz(ContactTable.fldWorkPhone, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldWorkPhone = FormatPhoneNumber(value)
            _HasChanged = True
        End Set
    End Property


    Public Property ZipCode() As String
        Get
            ' Kept as free text with no length cut and no formatting, unlike the integer zip codes
            ' used for the bank and work addresses.
            Return nz(ContactTable.fldZipCode, "")
        End Get
        Set(ByVal value As String)
            ContactTable.fldZipCode = value
            _HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Builds the per-contact folder path from the main document folder. It strips one trailing
    ''' backslash from the root, then appends the path-friendly company name between backslashes.
    ''' With root C:\Docs\ and a name that MakeStringPathFriendly turns into N, the result is
    ''' C:\Docs\N\. An empty root gives an empty string, and the folder is not created on disk here.
    ''' </summary>
    Public ReadOnly Property DocumentManagementFolder() As String
        Get
            Dim sVal As String = GetMainDocManagementFolder()
            If sVal <> "" Then
                ' Mid with only a start position returns the last character, so roots C:\Docs and
                ' C:\Docs\ give the same result. Only one backslash is removed, so a root ending
                ' in two backslashes keeps one and yields a doubled separator.
                If Mid(sVal, Len(sVal)) = "\" Then
                    sVal = Mid(sVal, 1, Len(sVal) - 1)
                End If
                sVal = sVal & String.Format("\{0}\", MakeStringPathFriendly(Me.CompanyName))
                Return sVal
            Else
                Return ""
            End If
        End Get
    End Property

    Public Property IsSelected() As Boolean
        Get

            Return _IsSelected
        End Get
        Set(ByVal value As Boolean)
            _IsSelected = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a new Contact each time ContactTable.ug is set, so repeated reads give distinct
    ''' objects, and each read reruns the constructor's child loops for that row. It does not use
    ''' BillingContactID, so that getter's ContactID substitution has no effect here.
    ''' </summary>
    Public ReadOnly Property BillingContact() As Contact
        Get
            If Me.ContactTable.ug IsNot Nothing Then
                Return New Contact(Me.ContactTable.ug)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Reads fldCompanyName straight from ug without building a Contact, so it skips the
    ''' child-collection reads that BillingContact triggers. It returns the stored column text.
    ''' </summary>
    Public ReadOnly Property BillingContactName() As String
        Get
            If Me.ContactTable.ug IsNot Nothing Then
                Return nz(Me.ContactTable.ug.fldCompanyName, "")
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The AccountManager properties read the tblEmployee association, and the BillingManager
    ''' properties read tblEmployee1. Each returns an empty string when its association is Nothing.
    ''' </summary>
    Public ReadOnly Property AccountManagerName() As String
        Get
            If Me.ContactTable.tblEmployee IsNot Nothing Then
                Return nz(Me.ContactTable.tblEmployee.FullName, "")
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property AccountManagerInitials() As String
        Get
            If Me.ContactTable.tblEmployee IsNot Nothing Then
                Return nz(Me.ContactTable.tblEmployee.fldInitials, "")
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Mirrors AccountManagerName but goes through tblEmployee1, so the two names can refer to
    ''' different employees.
    ''' </summary>
    Public ReadOnly Property BillingManagerName() As String
        Get
            If Me.ContactTable.tblEmployee1 IsNot Nothing Then
                Return nz(Me.ContactTable.tblEmployee1.FullName, "")
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property BillingManagerInitials() As String
        Get
            If Me.ContactTable.tblEmployee1 IsNot Nothing Then
                Return nz(Me.ContactTable.tblEmployee1.fldInitials, "")
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Child-record properties share one pattern: a new List is filled with one wrapper per
    ''' associated row, and CType converts it to the manager type. Each read creates a new list and
    ''' new wrapper objects, so list edits are not shared between reads, and a loop that reads
    ''' Invoices repeatedly repeats the work.
    ''' </summary>
    Public ReadOnly Property Invoices() As InvoiceManager
        Get
            Dim I As New List(Of Invoice)
            ' Guards against a Nothing association collection. When there are no rows, the loop
            ' adds nothing and an empty list is converted.
            If Me.ContactTable.tblInvoices IsNot Nothing Then
                Dim row As tblInvoice
                For Each row In Me.ContactTable.tblInvoices
                    I.Add(New Invoice(row))
                Next
            End If
            ' Option Strict Off lets this List-to-InvoiceManager conversion compile; whether it
            ' succeeds at run time depends on InvoiceManager.
            Return CType(I, InvoiceManager)
        End Get
    End Property

    Public ReadOnly Property TimeCards() As TimeCardManager
        Get
            Dim lst As New List(Of TimeCard)
            If Me.ContactTable.tblTimeCards IsNot Nothing Then
                Dim row As tblTimeCard
                For Each row In Me.ContactTable.tblTimeCards
                    lst.Add(New TimeCard(row))
                Next
            End If
            Return CType(lst, TimeCardManager)
        End Get
    End Property

    Public ReadOnly Property Payments() As PaymentManager
        Get
            Dim lst As New List(Of Payment)
            If Me.ContactTable.tblPayments IsNot Nothing Then
                Dim row As tblPayment
                For Each row In Me.ContactTable.tblPayments
                    lst.Add(New Payment(row))
                Next
            End If
            Return CType(lst, PaymentManager)
        End Get
    End Property

    ''' <summary>
    ''' These are the rows of tblDocuments; nothing here relates them to DocumentManagementFolder.
    ''' </summary>
    Public ReadOnly Property Documents() As DocumentManager
        Get
            Dim lst As New List(Of Document)
            If Me.ContactTable.tblDocuments IsNot Nothing Then

                Dim row As tblDocument
                For Each row In Me.ContactTable.tblDocuments
                    lst.Add(New Document(row))
                Next
            End If
            Return CType(lst, DocumentManager)
        End Get
    End Property

    Public ReadOnly Property Calls() As CallsManager
        Get
            Dim lst As New List(Of Calls)
            If Me.ContactTable.tblCalls IsNot Nothing Then

                Dim row As tblCall
                For Each row In Me.ContactTable.tblCalls
                    lst.Add(New Calls(row))
                Next
            End If
            Return CType(lst, CallsManager)
        End Get
    End Property

    Public ReadOnly Property Todos() As ToDoManager
        Get
            Dim lst As New List(Of ToDo)
            If Me.ContactTable.tblToDos IsNot Nothing Then

                Dim row As tblToDo
                For Each row In Me.ContactTable.tblToDos
                    lst.Add(New ToDo(row))
                Next
            End If
            Return CType(lst, ToDoManager)
        End Get
    End Property

    Public ReadOnly Property Projects() As ProjectManager
        Get
            Dim lst As New List(Of Project)
            If Me.ContactTable.tblProjects IsNot Nothing Then

                Dim row As tblProject
                For Each row In Me.ContactTable.tblProjects
                    lst.Add(New Project(row))
                Next
            End If
            Return CType(lst, ProjectManager)
        End Get
    End Property

    ''' <summary>
    ''' Wraps tblSchedules rows as Schedule objects under the name Appointments, so the property
    ''' name differs from both the table and the wrapper type.
    ''' </summary>
    Public ReadOnly Property Appointments() As ScheduleManager
        Get
            Dim lst As New List(Of Schedule)
            If Me.ContactTable.tblSchedules IsNot Nothing Then

                Dim row As tblSchedule
                For Each row In Me.ContactTable.tblSchedules
                    lst.Add(New Schedule(row))
                Next
            End If
            Return CType(lst, ScheduleManager)
        End Get
    End Property

    'start public methods
    Public Sub RefreshMe(ByVal db As OfficeToolsDataContext)
        ' Only one refresh runs at a time per Contact. While the previous thread is alive, the
        ' call returns at once, and the db passed in is ignored with no signal to the caller.
        If Not thread.IsAlive Then
            ' A new Thread is created for each refresh because a .NET Thread object cannot be
            ' started twice.
            thread = New System.Threading.Thread(AddressOf OnRefreshMe)
            ' MTA and IsBackground mean the refresh needs no message loop and will not keep the
            ' process alive if it is still running at exit.
            thread.SetApartmentState(Threading.ApartmentState.MTA)
            thread.IsBackground = True
            ' db travels as the thread's start argument. DataContext is not thread-safe, so the
            ' caller must not use the same context while the refresh runs, and this Contact's
            ' properties can change while another thread is reading them.
            thread.Start(db)
        End If
    End Sub
    ''' <summary>
    ''' Performs the refresh on the calling thread. RefreshMe uses it as the thread body, and it can
    ''' also be called directly for a synchronous refresh.
    ''' </summary>
    Public Sub OnRefreshMe(ByVal db As OfficeToolsDataContext)
        ' OverwriteCurrentValues replaces the row's in-memory values with the database values,
        ' discarding unsaved edits made through the setters. _HasChanged is left as it was.
        db.Refresh(Data.Linq.RefreshMode.OverwriteCurrentValues, Me.ContactTable)
    End Sub

    ''' <summary>
    ''' Collects the contacts whose stored fldBillingContactID points at this contact and whose
    ''' fldCurrent is False, each wrapped as a new Contact. The result is a plain list owned by the
    ''' caller and is empty when no rows match. This contact appears in it only if its own row meets
    ''' both conditions.
    ''' </summary>
    Public Function GetBillingGroup() As List(Of Contact)
        Dim allClients As New List(Of Contact)
        Using db As New OfficeToolsDataContext(GetSQLConnectionString)
            ' The conditions are translated to SQL, so they test the stored columns, not the
            ' BillingContactID or Current properties.
            Dim lst = From x In db.tblContacts _
                      Where x.fldBillingContactID = Me.ContactID _
                        And x.fldCurrent = False _
                      Select x
            Dim row As tblContact
            Dim BillingGroup As Contact
            For Each row In lst
                ' Constructing inside the Using block lets the constructor read each row's
                ' tblAltContacts and tblFamilyInfos while db is still open.
                BillingGroup = New Contact(row)
                allClients.Add(BillingGroup)
            Next
        End Using
        Return allClients
    End Function

#Region "Helpers"
    ''' <summary>
    ''' Guards Dispose(Boolean) so the clearing runs only once. It becomes True after the first call
    ''' whether or not disposing was True.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Clears the list objects themselves, so a caller that kept a reference from
                ' AltContacts, Dependants or Relationships sees that list emptied.
                Me.AltContacts.Clear()
                Me.Dependants.Clear()
                ' Goes through the Relationships getter, which opens a data context and reloads
                ' the list from the database before it is cleared. Disposing a Contact therefore
                ' runs one query and needs a reachable database.
                Me.Relationships.Clear()
                ' Dropping the row through the property also sets _HasChanged. After this, every
                ' column property throws NullReferenceException, and so do the child-record
                ' properties, which read ContactTable first.
                Me.ContactTable = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Tells the runtime not to run a finalizer for this object, since cleanup has already been
        ' done through Dispose.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class
