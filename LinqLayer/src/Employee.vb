Imports System.Drawing

''' <summary>
''' This class wraps one tblEmployee. Each field property forwards to a column of that table. The
''' signature image is kept outside the table, in a PNG file under the application folder.
''' </summary>
Public Class Employee
    Implements IDisposable

#Region "Employee.designer.vb code"
    ' Begin "Employee.designer.vb code"
    Private _EmployeeTable As tblEmployee
    ''' <summary>
    ''' Every field property reads and writes through this table. Replacing it repoints all of them
    ''' at once, but HasChanged and IsSelected are not reset.
    ''' </summary>
    Property EmployeeTable() As tblEmployee
        Get
            ' The getter returns the field as it stands, including Nothing after Dispose has
            ' cleared it.
            Return Me._EmployeeTable
        End Get
        Set(ByVal value As tblEmployee)
            ' Nothing is validated here. Both constructors and Dispose assign through this setter,
            ' and Dispose uses it to store Nothing.
            _EmployeeTable = value
        End Set
    End Property

    ''' <summary>
    ''' The flag is held as Object, so the Boolean getter and setter convert on every access.
    ''' </summary>
    Private _HasChanged As Object = False
    ''' <summary>
    ''' The field setters in this class do not set this flag. Code that changes fields must set
    ''' HasChanged itself.
    ''' </summary>
    Property HasChanged() As Boolean
        Get
            ' Only the initializer and the setter below write _HasChanged, and both store a
            ' Boolean, so the conversion back to Boolean never meets another type.
            Return _HasChanged
        End Get
        Set(ByVal value As Boolean)
            ' The Boolean is boxed into the Object field on each assignment.
            _HasChanged = value
        End Set
    End Property

    ''' <summary>
    ''' All field getters except SignatureGraphic follow this shape. Each reads a tblEmployee
    ''' member, passes it to nz with a second argument chosen by type, and lets the Return convert
    ''' the result to the property's type. Here the second argument is 0 and the Return converts to
    ''' Int32. A fractional result would round half to even, so 2.5 would give 2.
    ''' </summary>
    Property EmployeeID() As Int32
        Get
            Return nz(_EmployeeTable.fldEmployeeID, 0)
        End Get
        Set(ByVal value As Int32)
            ' Setters write straight to the table member, with no check or conversion in this
            ' class. No method in this class saves the table.
            _EmployeeTable.fldEmployeeID = value
        End Set
    End Property

    ''' <summary>
    ''' Boolean properties pass 0 as nz's second argument. If a 0 comes back, the implicit
    ''' conversion on Return gives False. Any other numeric result gives True, and a Boolean result
    ''' passes through unchanged.
    ''' </summary>
    Property Admin() As Boolean
        Get
            Return nz(_EmployeeTable.fldAdmin, 0)
        End Get

        Set(ByVal value As Boolean)
            ' Boolean is a value type, so assigning Nothing to this property hands False to the
            ' table member, not a null.
            _EmployeeTable.fldAdmin = value
        End Set
    End Property
    ''' <summary>
    ''' Every String getter in the class passes an empty string as nz's second argument. The
    ''' Boolean, Int32, Double and Decimal getters pass 0, except CellCarrier, which passes -1.
    ''' </summary>
    Property FirstName() As System.String
        Get
            Return nz(_EmployeeTable.fldFirstName, "")
        End Get

        Set(ByVal value As System.String)
            ' String setters store the value exactly as given, Nothing included. This class does
            ' no trimming, length limiting or format checking.
            _EmployeeTable.fldFirstName = value
        End Set
    End Property
    Property LastName() As System.String
        Get
            ' This class never updates FullName, LastFirstName or FirstInitialLastName when
            ' FirstName or LastName changes. Those three are separate tblEmployee members with
            ' their own setters further down.
            Return nz(_EmployeeTable.fldLastName, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldLastName = value
        End Set
    End Property
    Property Title() As System.String
        Get
            ' CreateEmployeeSignature draws this as the second line of the signature image. When
            ' it is empty, the company address takes its place, so clearing a title changes the
            ' drawn image instead of leaving that line blank.
            Return nz(_EmployeeTable.fldTitle, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldTitle = value
        End Set
    End Property
    Property EmailAddress() As System.String
        Get
            Return nz(_EmployeeTable.fldEmailAddress, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldEmailAddress = value
        End Set
    End Property
    Property HomePhone() As System.String
        Get
            Return nz(_EmployeeTable.fldHomePhone, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldHomePhone = value
        End Set
    End Property
    Property WorkPhone() As System.String
        Get
            ' CreateEmployeeSignature uses this as the third line of the signature, followed by
            ' PhoneExt when that is non-zero. An empty value is replaced by the company phone.
            Return nz(_EmployeeTable.fldWorkPhone, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldWorkPhone = value
        End Set
    End Property
    Property MobilePhone() As System.String
        Get
            Return nz(_EmployeeTable.fldMobilePhone, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldMobilePhone = value
        End Set
    End Property
    Property Fax() As System.String
        Get
            Return nz(_EmployeeTable.fldFax, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldFax = value
        End Set
    End Property
    Property Pager() As System.String
        Get
            Return nz(_EmployeeTable.fldPager, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldPager = value
        End Set
    End Property
    Property AddressLine1() As System.String
        Get
            Return nz(_EmployeeTable.fldAddressLine1, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldAddressLine1 = value
        End Set
    End Property
    Property AddressLine2() As System.String
        Get
            Return nz(_EmployeeTable.fldAddressLine2, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldAddressLine2 = value
        End Set
    End Property
    Property City() As System.String
        Get
            Return nz(_EmployeeTable.fldCity, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldCity = value
        End Set
    End Property
    Property State() As System.String
        Get
            Return nz(_EmployeeTable.fldState, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldState = value
        End Set
    End Property
    Property Zip() As System.String
        Get
            Return nz(_EmployeeTable.fldZip, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldZip = value
        End Set
    End Property
    Property LoginName() As System.String
        Get
            Return nz(_EmployeeTable.fldLoginName, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldLoginName = value
        End Set
    End Property
    Property SocialSecurityNum() As System.String
        Get
            Return nz(_EmployeeTable.fldSocialSecurityNum, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldSocialSecurityNum = value
        End Set
    End Property
    Property Birthdate() As System.DateTime
        Get
            ' The four DateTime getters pass DateTime.MinValue as nz's second argument: this one,
            ' EmployeeHireDate, EmployeeLastReview and DateLastEmployed.
            Return nz(_EmployeeTable.fldBirthdate, DateTime.MinValue)
        End Get

        Set(ByVal value As System.DateTime)
            ' DateTime is a structure, so assigning Nothing passes its default value, which equals
            ' DateTime.MinValue. The table member then receives that value rather than a null.
            _EmployeeTable.fldBirthdate = value
        End Set
    End Property
    Property EmployeeNotes() As System.String
        Get
            Return nz(_EmployeeTable.fldEmployeeNotes, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldEmployeeNotes = value
        End Set
    End Property
    Property EmployeeHireDate() As System.DateTime
        Get
            Return nz(_EmployeeTable.fldEmployeeHireDate, DateTime.MinValue)
        End Get

        Set(ByVal value As System.DateTime)
            _EmployeeTable.fldEmployeeHireDate = value
        End Set
    End Property
    Property Password() As System.String
        Get
            ' The second nz argument here is "" rather than the 0 most string properties pass.
            ' SignatureText and FirstInitialLastName do the same.
            Return nz(_EmployeeTable.fldPassword, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldPassword = value
        End Set
    End Property
    Property TimeKeeper() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeKeeper, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeKeeper = value
        End Set
    End Property
    Property BillingManager() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldBillingManager, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldBillingManager = value
        End Set
    End Property
    Property EmployeeLastReview() As System.DateTime
        Get
            Return nz(_EmployeeTable.fldEmployeeLastReview, DateTime.MinValue)
        End Get

        Set(ByVal value As System.DateTime)
            _EmployeeTable.fldEmployeeLastReview = value
        End Set
    End Property
    Property EmployeeSpouseName() As System.String
        Get
            Return nz(_EmployeeTable.fldEmployeeSpouseName, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldEmployeeSpouseName = value
        End Set
    End Property
    Property EmployeeSpouseWorkPhone() As System.String
        Get
            Return nz(_EmployeeTable.fldEmployeeSpouseWorkPhone, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldEmployeeSpouseWorkPhone = value
        End Set
    End Property
    Property AppointmentManager() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAppointmentManager, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAppointmentManager = value
        End Set
    End Property
    Property AllowPrivateContacts() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAllowPrivateContacts, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAllowPrivateContacts = value
        End Set
    End Property
    ''' <summary>
    ''' This is stored like any other flag. Nothing in this class sets it at login or clears it in
    ''' Dispose.
    ''' </summary>
    Property CurrentlyLoggedIn() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldCurrentlyLoggedIn, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldCurrentlyLoggedIn = value
        End Set
    End Property
    Property DateLastEmployed() As System.DateTime
        Get
            Return nz(_EmployeeTable.fldDateLastEmployed, DateTime.MinValue)
        End Get

        Set(ByVal value As System.DateTime)
            _EmployeeTable.fldDateLastEmployed = value
        End Set
    End Property
    Property EmpPopupTodo() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldEmpPopupTodo, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldEmpPopupTodo = value
        End Set
    End Property
    Property EmpPopupCall() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldEmpPopupCall, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldEmpPopupCall = value
        End Set
    End Property
    Property EmpPopupSched() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldEmpPopupSched, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldEmpPopupSched = value
        End Set
    End Property
    Property EmpPopupProject() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldEmpPopupProject, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldEmpPopupProject = value
        End Set
    End Property
    Property EmpPopupStatus() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldEmpPopupStatus, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldEmpPopupStatus = value
        End Set
    End Property
    Property EmpPopupEmail() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldEmpPopupEmail, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldEmpPopupEmail = value
        End Set
    End Property
    Property Current() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldCurrent, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldCurrent = value
        End Set
    End Property
    Property PhoneExt() As System.Int32
        Get
            ' CreateEmployeeSignature appends this after a non-empty WorkPhone. With a value of
            ' 12, the phone is followed by " x12". A value of 0 adds nothing, so 0 acts as no
            ' extension in the drawn signature.
            Return nz(_EmployeeTable.fldPhoneExt, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldPhoneExt = value
        End Set
    End Property
    Property ProjectManager() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldProjectManager, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldProjectManager = value
        End Set
    End Property
    Property RecordsManager() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldRecordsManager, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldRecordsManager = value
        End Set
    End Property
    Property TimeCardSummaryListShowProject() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeCardSummaryListShowProject, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeCardSummaryListShowProject = value
        End Set
    End Property
    Property TimeCardSummaryListShowWorkCode() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeCardSummaryListShowWorkCode, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeCardSummaryListShowWorkCode = value
        End Set
    End Property
    Property TimeCardSummaryListShowWorkCodeDescription() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeCardSummaryListShowWorkCodeDescription, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeCardSummaryListShowWorkCodeDescription = value
        End Set
    End Property
    Property TimeCardSummaryListShowStartEndTimes() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeCardSummaryListShowStartEndTimes, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeCardSummaryListShowStartEndTimes = value
        End Set
    End Property
    Property TimeCardSummaryListShowBillableTime() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeCardSummaryListShowBillableTime, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeCardSummaryListShowBillableTime = value
        End Set
    End Property
    Property TimeCardSummaryListShowNotes() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeCardSummaryListShowNotes, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeCardSummaryListShowNotes = value
        End Set
    End Property
    Property Attorney() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAttorney, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAttorney = value
        End Set
    End Property
    Property Initials() As System.String
        Get
            Return nz(_EmployeeTable.fldInitials, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldInitials = value
        End Set
    End Property
    Property SortOrder() As System.Double
        Get
            ' If the Integer 0 passed to nz is returned, it widens to Double on Return. Because
            ' the property is Double, a value such as 1.5 keeps its fraction, unlike the Int32
            ' properties.
            Return nz(_EmployeeTable.fldSortOrder, 0)
        End Get

        Set(ByVal value As System.Double)
            _EmployeeTable.fldSortOrder = value
        End Set
    End Property
    Property TimeCardSummaryListShowAcctNumber() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeCardSummaryListShowAcctNumber, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeCardSummaryListShowAcctNumber = value
        End Set
    End Property
    Property AllowToDoToTC() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAllowToDoToTC, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAllowToDoToTC = value
        End Set
    End Property
    Property AllowCallToTC() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAllowCallToTC, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAllowCallToTC = value
        End Set
    End Property
    Property AllowScheduleToTC() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAllowScheduleToTC, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAllowScheduleToTC = value
        End Set
    End Property
    Property SignatureGraphic() As System.Byte()
        Get
            ' Unlike the other getters, this one does not go through nz. An empty
            ' fldSignatureGraphic gives Nothing.
            If _EmployeeTable.fldSignatureGraphic Is Nothing Then Return Nothing
            ' ToArray builds a new array on each read. Editing the returned bytes changes nothing
            ' stored until the array is assigned back through the setter.
            Return _EmployeeTable.fldSignatureGraphic.ToArray
        End Get

        Set(ByVal value As System.Byte())
            ' This column and the PNG file behind FormLetterSignature are independent. Neither
            ' property reads or writes the other, so updating one leaves the other as it was.
            _EmployeeTable.fldSignatureGraphic = value
        End Set
    End Property
    Property SignatureText() As System.String
        Get
            ' CreateEmployeeSignature does not draw this text. Its three lines come from FullName,
            ' Title and WorkPhone, plus PhoneExt.
            Return nz(_EmployeeTable.fldSignatureText, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldSignatureText = value
        End Set
    End Property
    ''' <summary>
    ''' This is the default-tab property backed by fldDefaultTab. Default_Tab further down has empty
    ''' accessors and stores nothing.
    ''' </summary>
    Property DefaultTab() As System.Int32
        Get
            Return nz(_EmployeeTable.fldDefaultTab, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldDefaultTab = value
        End Set
    End Property
    Property StorageInitialLocation() As System.Int32
        Get
            Return nz(_EmployeeTable.fldStorageInitialLocation, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldStorageInitialLocation = value
        End Set
    End Property
    Property TimeCardSummaryListExpandNotes() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeCardSummaryListExpandNotes, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeCardSummaryListExpandNotes = value
        End Set
    End Property
    Property TimeCardSummaryListExpandCombos() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeCardSummaryListExpandCombos, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeCardSummaryListExpandCombos = value
        End Set
    End Property
    Property EmployeeWCDefaultID() As System.Int32
        Get
            Return nz(_EmployeeTable.fldEmployeeWCDefaultID, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldEmployeeWCDefaultID = value
        End Set
    End Property
    Property TimeCardSummaryListPopulateTime() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeCardSummaryListPopulateTime, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeCardSummaryListPopulateTime = value
        End Set
    End Property
    ''' <summary>
    ''' The TS_Show properties further down have empty accessors. The stored time-card list settings
    ''' are the TimeCardSummaryList properties backed by the table.
    ''' </summary>
    Property TimeCardSummaryListShowDate() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeCardSummaryListShowDate, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeCardSummaryListShowDate = value
        End Set
    End Property
    Property TimeCardSummaryListShowRate() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeCardSummaryListShowRate, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeCardSummaryListShowRate = value
        End Set
    End Property
    Property PalmPilotAccountManagerFlag() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldPalmPilotAccountManagerFlag, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldPalmPilotAccountManagerFlag = value
        End Set
    End Property
    Property LoginAutomatically() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldLoginAutomatically, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldLoginAutomatically = value
        End Set
    End Property
    Property MiddleInitial() As System.String
        Get
            Return nz(_EmployeeTable.fldMiddleInitial, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldMiddleInitial = value
        End Set
    End Property
    Property ContactAdd() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldContactAdd, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldContactAdd = value
        End Set
    End Property
    Property ContactEdit() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldContactEdit, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldContactEdit = value
        End Set
    End Property
    Property ContactDel() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldContactDel, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldContactDel = value
        End Set
    End Property
    Property AltAdd() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAltAdd, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAltAdd = value
        End Set
    End Property
    Property AltEdit() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAltEdit, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAltEdit = value
        End Set
    End Property
    Property AltDel() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAltDel, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAltDel = value
        End Set
    End Property
    Property PersonalAdd() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldPersonalAdd, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldPersonalAdd = value
        End Set
    End Property
    Property PersonalEdit() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldPersonalEdit, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldPersonalEdit = value
        End Set
    End Property
    Property PersonalDel() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldPersonalDel, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldPersonalDel = value
        End Set
    End Property
    Property LinkAdd() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldLinkAdd, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldLinkAdd = value
        End Set
    End Property
    Property LinkDel() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldLinkDel, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldLinkDel = value
        End Set
    End Property
    Property NotesAdd() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldNotesAdd, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldNotesAdd = value
        End Set
    End Property
    Property NotesEdit() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldNotesEdit, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldNotesEdit = value
        End Set
    End Property
    Property NotesDel() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldNotesDel, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldNotesDel = value
        End Set
    End Property
    Property ToDosAdd() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldToDosAdd, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldToDosAdd = value
        End Set
    End Property
    Property ToDosEdit() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldToDosEdit, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldToDosEdit = value
        End Set
    End Property
    Property ToDosDel() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldToDosDel, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldToDosDel = value
        End Set
    End Property
    Property CallsAdd() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldCallsAdd, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldCallsAdd = value
        End Set
    End Property
    Property CallsEdit() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldCallsEdit, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldCallsEdit = value
        End Set
    End Property
    Property CallsDel() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldCallsDel, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldCallsDel = value
        End Set
    End Property
    Property ScheduleAdd() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldScheduleAdd, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldScheduleAdd = value
        End Set
    End Property
    Property ScheduleEdit() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldScheduleEdit, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldScheduleEdit = value
        End Set
    End Property
    Property ScheduleDel() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldScheduleDel, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldScheduleDel = value
        End Set
    End Property
    Property ProjectAdd() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldProjectAdd, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldProjectAdd = value
        End Set
    End Property
    Property ProjectEdit() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldProjectEdit, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldProjectEdit = value
        End Set
    End Property
    Property ProjectDel() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldProjectDel, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldProjectDel = value
        End Set
    End Property
    Property RecordsAdd() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldRecordsAdd, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldRecordsAdd = value
        End Set
    End Property
    Property RecordsEdit() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldRecordsEdit, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldRecordsEdit = value
        End Set
    End Property
    Property RecordsDel() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldRecordsDel, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldRecordsDel = value
        End Set
    End Property
    ''' <summary>
    ''' No property in this class reads another field property, so related flags stay independent.
    ''' For example, setting AllowAdd to False leaves ContactAdd and the other Add flags exactly as
    ''' stored.
    ''' </summary>
    Property AllowAdd() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAllowAdd, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAllowAdd = value
        End Set
    End Property
    Property AllowEdit() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAllowEdit, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAllowEdit = value
        End Set
    End Property
    Property AllowDel() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAllowDel, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAllowDel = value
        End Set
    End Property
    Property ContactClientServices() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldContactClientServices, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldContactClientServices = value
        End Set
    End Property
    Property NotesHistory() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldNotesHistory, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldNotesHistory = value
        End Set
    End Property
    Property ToDosTransfer() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldToDosTransfer, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldToDosTransfer = value
        End Set
    End Property
    Property ToDosTimeCard() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldToDosTimeCard, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldToDosTimeCard = value
        End Set
    End Property
    Property ToDosHistory() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldToDosHistory, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldToDosHistory = value
        End Set
    End Property
    Property CallsTransfer() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldCallsTransfer, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldCallsTransfer = value
        End Set
    End Property
    Property CallsTimeCard() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldCallsTimeCard, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldCallsTimeCard = value
        End Set
    End Property
    Property CallsHistory() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldCallsHistory, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldCallsHistory = value
        End Set
    End Property
    Property ScheduleTransfer() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldScheduleTransfer, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldScheduleTransfer = value
        End Set
    End Property
    Property ScheduleTimeCard() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldScheduleTimeCard, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldScheduleTimeCard = value
        End Set
    End Property
    Property ScheduleHistory() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldScheduleHistory, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldScheduleHistory = value
        End Set
    End Property
    Property ProjectPostStatus() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldProjectPostStatus, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldProjectPostStatus = value
        End Set
    End Property
    Property ProjectTimeCard() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldProjectTimeCard, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldProjectTimeCard = value
        End Set
    End Property
    Property ProjectStatusHistory() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldProjectStatusHistory, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldProjectStatusHistory = value
        End Set
    End Property
    Property ProjectManage() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldProjectManage, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldProjectManage = value
        End Set
    End Property
    Property ProjectReports() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldProjectReports, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldProjectReports = value
        End Set
    End Property
    Property ProjectDelivery() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldProjectDelivery, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldProjectDelivery = value
        End Set
    End Property
    Property ProjectList() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldProjectList, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldProjectList = value
        End Set
    End Property
    Property ProjectEstimateProcessing() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldProjectEstimateProcessing, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldProjectEstimateProcessing = value
        End Set
    End Property
    Property BillingWIP() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldBillingWIP, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldBillingWIP = value
        End Set
    End Property
    Property BillingInvoicing() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldBillingInvoicing, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldBillingInvoicing = value
        End Set
    End Property
    Property BillingReceivables() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldBillingReceivables, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldBillingReceivables = value
        End Set
    End Property
    Property RecordsBox() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldRecordsBox, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldRecordsBox = value
        End Set
    End Property
    Property RecordsManage() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldRecordsManage, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldRecordsManage = value
        End Set
    End Property
    Property RecordsReports() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldRecordsReports, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldRecordsReports = value
        End Set
    End Property
    Property CompanyID() As System.Int32
        Get
            Return nz(_EmployeeTable.fldCompanyID, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldCompanyID = value
        End Set
    End Property
    ''' <summary>
    ''' This class keeps this flag apart from Admin and SuperUser. Setting any one of them leaves
    ''' the others unchanged.
    ''' </summary>
    Property SuperAdmin() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldSuperAdmin, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldSuperAdmin = value
        End Set
    End Property
    Property SuperUser() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldSuperUser, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldSuperUser = value
        End Set
    End Property
    Property DocumentCreate() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldDocumentCreate, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldDocumentCreate = value
        End Set
    End Property
    Property DocumentDelete() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldDocumentDelete, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldDocumentDelete = value
        End Set
    End Property
    Property DocumentDetails() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldDocumentDetails, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldDocumentDetails = value
        End Set
    End Property
    Property DocumentAdd() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldDocumentAdd, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldDocumentAdd = value
        End Set
    End Property
    Property DocumentCopyFile() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldDocumentCopyFile, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldDocumentCopyFile = value
        End Set
    End Property
    Property DocumentReports() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldDocumentReports, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldDocumentReports = value
        End Set
    End Property
    ''' <summary>
    ''' This property and the two after it map to tblEmployee members without the fld prefix.
    ''' FullName also names the signature file, so changing it points FormLetterSignature at a
    ''' different file.
    ''' </summary>
    Property FullName() As System.String
        Get
            ' FormLetterSignature builds its file name from this value. CreateEmployeeSignature
            ' draws it as the first line, in 14-point bold italic Arial.
            Return nz(_EmployeeTable.FullName, "")
        End Get

        Set(ByVal value As System.String)
            ' Renaming does not rename or move the PNG. Once FormLetterSignature has opened a
            ' file, its kept stream goes on serving that image under the old name until the setter
            ' runs.
            _EmployeeTable.FullName = value
        End Set
    End Property
    Property LastFirstName() As System.String
        Get
            Return nz(_EmployeeTable.LastFirstName, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.LastFirstName = value
        End Set
    End Property
    Property FirstInitialLastName() As System.String
        Get
            Return nz(_EmployeeTable.FirstInitialLastName, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.FirstInitialLastName = value
        End Set
    End Property
    ''' <summary>
    ''' This is stored as an Int32 in fldTimeSheetPrintInterval and returned as is.
    ''' </summary>
    Property TimeSheetPrintInterval() As System.Int32
        Get
            Return nz(_EmployeeTable.fldTimeSheetPrintInterval, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldTimeSheetPrintInterval = value
        End Set
    End Property
    Property TimeSheetPrintGroupByProjects() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeSheetPrintGroupByProjects, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeSheetPrintGroupByProjects = value
        End Set
    End Property
    Property TimeSheetPrintSubTotalsByDate() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeSheetPrintSubTotalsByDate, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeSheetPrintSubTotalsByDate = value
        End Set
    End Property
    Property DocumentEmail() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldDocumentEmail, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldDocumentEmail = value
        End Set
    End Property
    Property DocumentTimeCard() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldDocumentTimeCard, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldDocumentTimeCard = value
        End Set
    End Property
    Property DocumentPostStatus() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldDocumentPostStatus, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldDocumentPostStatus = value
        End Set
    End Property
    Property DocumentManager() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldDocumentManager, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldDocumentManager = value
        End Set
    End Property
    Property EmployeeBurden() As System.Decimal
        Get
            ' If the Integer 0 passed to nz is returned, the conversion on Return widens it to
            ' Decimal 0 with no loss.
            Return nz(_EmployeeTable.fldEmployeeBurden, 0)
        End Get

        Set(ByVal value As System.Decimal)
            _EmployeeTable.fldEmployeeBurden = value
        End Set
    End Property
    Property ShowTips() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldShowTips, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldShowTips = value
        End Set
    End Property
    Property ScheduleTypeID() As System.Int32
        Get
            Return nz(_EmployeeTable.fldScheduleTypeID, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldScheduleTypeID = value
        End Set
    End Property
    Property ImagerWidth() As System.Int32
        Get
            ' CreateEmployeeSignature does not read this. Its canvas is always 284 by 85 pixels.
            Return nz(_EmployeeTable.fldImagerWidth, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldImagerWidth = value
        End Set
    End Property
    Property ImagerHeight() As System.Int32
        Get
            Return nz(_EmployeeTable.fldImagerHeight, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldImagerHeight = value
        End Set
    End Property
    Property ImagerShowToolbar() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldImagerShowToolbar, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldImagerShowToolbar = value
        End Set
    End Property
    Property ImagerAutoSize() As System.Int32
        Get
            Return nz(_EmployeeTable.fldImagerAutoSize, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldImagerAutoSize = value
        End Set
    End Property
    ''' <summary>
    ''' Hours and minutes are kept in separate columns. A duration of 1 hour 30 minutes is stored as
    ''' 1 here and 30 in ScheduleDurationMin.
    ''' </summary>
    Property ScheduleDurationHr() As System.Int32
        Get
            Return nz(_EmployeeTable.fldScheduleDurationHr, 0)
        End Get

        Set(ByVal value As System.Int32)
            ' Values are stored as given, with no carry between the two columns. Setting 0 hours
            ' and 90 minutes keeps 90 in ScheduleDurationMin rather than turning it into 1 hour
            ' 30.
            _EmployeeTable.fldScheduleDurationHr = value
        End Set
    End Property
    Property ScheduleDurationMin() As System.Int32
        Get
            Return nz(_EmployeeTable.fldScheduleDurationMin, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldScheduleDurationMin = value
        End Set
    End Property
    Property IPAddress() As System.String
        Get
            Return nz(_EmployeeTable.fldIPAddress, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldIPAddress = value
        End Set
    End Property
    Property EmpPopupEstimate() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldEmpPopupEstimate, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldEmpPopupEstimate = value
        End Set
    End Property
    Property ScheduleMultiple() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldScheduleMultiple, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldScheduleMultiple = value
        End Set
    End Property
    Property NotesTimeCard() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldNotesTimeCard, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldNotesTimeCard = value
        End Set
    End Property
    Property BillingReports() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldBillingReports, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldBillingReports = value
        End Set
    End Property
    Property StaffNumber() As System.String
        Get
            Return nz(_EmployeeTable.fldStaffNumber, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldStaffNumber = value
        End Set
    End Property
    Property TimeCardInsertLongWorkCodeDescription() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeCardInsertLongWorkCodeDescription, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeCardInsertLongWorkCodeDescription = value
        End Set
    End Property
    Property ContactReports() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldContactReports, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldContactReports = value
        End Set
    End Property
    Property ActivityListManager() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldActivityListManager, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldActivityListManager = value
        End Set
    End Property
    Property QBListID() As System.String
        Get
            Return nz(_EmployeeTable.fldQBListID, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldQBListID = value
        End Set
    End Property
    Property QBEditSequence() As System.String
        Get
            Return nz(_EmployeeTable.fldQBEditSequence, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldQBEditSequence = value
        End Set
    End Property
    Property QBDirty() As System.Boolean
        Get
            ' Like HasChanged, no other setter in the class sets this. Changing other fields
            ' leaves it as stored.
            Return nz(_EmployeeTable.fldQBDirty, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldQBDirty = value
        End Set
    End Property
    Property SubContractor() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldSubContractor, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldSubContractor = value
        End Set
    End Property
    Property QBErrorDescription() As System.String
        Get
            Return nz(_EmployeeTable.fldQBErrorDescription, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldQBErrorDescription = value
        End Set
    End Property
    Property PreferredLocation() As System.Int32
        Get
            Return nz(_EmployeeTable.fldPreferredLocation, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldPreferredLocation = value
        End Set
    End Property
    Property BeginningBalance() As System.Decimal
        Get
            Return nz(_EmployeeTable.fldBeginningBalance, 0)
        End Get

        Set(ByVal value As System.Decimal)
            _EmployeeTable.fldBeginningBalance = value
        End Set
    End Property
    Property ScheduleReports() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldScheduleReports, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldScheduleReports = value
        End Set
    End Property
    Property AllowProjectToTC() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAllowProjectToTC, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAllowProjectToTC = value
        End Set
    End Property
    Property AllowStatusToTC() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAllowStatusToTC, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAllowStatusToTC = value
        End Set
    End Property
    Property Audit() As System.String
        Get
            Return nz(_EmployeeTable.fldAudit, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldAudit = value
        End Set
    End Property
    ''' <summary>
    ''' This property reads and writes fldPortalUserID. It is also the only getter whose second nz
    ''' argument is -1 rather than 0.
    ''' </summary>
    Property CellCarrier() As System.Int32
        Get
            Return nz(_EmployeeTable.fldPortalUserID, -1)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldPortalUserID = value
        End Set
    End Property
    Property DefaultToDoWorkCodeID() As System.Int32
        Get
            Return nz(_EmployeeTable.fldDefaultToDoWorkCodeID, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldDefaultToDoWorkCodeID = value
        End Set
    End Property
    Property DefaultCallWorkCodeID() As System.Int32
        Get
            Return nz(_EmployeeTable.fldDefaultCallWorkCodeID, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldDefaultCallWorkCodeID = value
        End Set
    End Property
    Property DefaultApptWorkCodeID() As System.Int32
        Get
            Return nz(_EmployeeTable.fldDefaultApptWorkCodeID, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldDefaultApptWorkCodeID = value
        End Set
    End Property
    Property TimeCardSummaryListShowStatus() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldTimeCardSummaryListShowStatus, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldTimeCardSummaryListShowStatus = value
        End Set
    End Property
    Property ContactFinancialInfo() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldContactFinancialInfo, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldContactFinancialInfo = value
        End Set
    End Property
    Property DocumentReviewManager() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldDocumentReviewManager, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldDocumentReviewManager = value
        End Set
    End Property
    Property AllowReviewToTC() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAllowReviewToTC, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAllowReviewToTC = value
        End Set
    End Property
    Property EmpPopupReview() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldEmpPopupReview, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldEmpPopupReview = value
        End Set
    End Property
    Property DisplayBalloonsForNewEvents() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldDisplayBalloonsForNewEvents, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldDisplayBalloonsForNewEvents = value
        End Set
    End Property
    Property OutlookSyncContacts() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOutlookSyncContacts, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOutlookSyncContacts = value
        End Set
    End Property
    Property OutlookSyncCalls() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOutlookSyncCalls, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOutlookSyncCalls = value
        End Set
    End Property
    Property OutlookSyncToDos() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOutlookSyncToDos, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOutlookSyncToDos = value
        End Set
    End Property
    Property OutlookSyncSchedule() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOutlookSyncSchedule, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOutlookSyncSchedule = value
        End Set
    End Property
    Property OutlookSyncContactsAccountManager() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOutlookSyncContactsAccountManager, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOutlookSyncContactsAccountManager = value
        End Set
    End Property
    Property OutlookSyncScheduleCompleted() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOutlookSyncScheduleCompleted, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOutlookSyncScheduleCompleted = value
        End Set
    End Property
    Property OutlookSyncCallsCompleted() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOutlookSyncCallsCompleted, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOutlookSyncCallsCompleted = value
        End Set
    End Property
    Property OutlookSyncToDosCompleted() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOutlookSyncToDosCompleted, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOutlookSyncToDosCompleted = value
        End Set
    End Property
    Property OutlookSyncEmail() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOutlookSyncEmail, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOutlookSyncEmail = value
        End Set
    End Property
    Property OutlookSyncAutoEnabled() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOutlookSyncAutoEnabled, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOutlookSyncAutoEnabled = value
        End Set
    End Property
    Property OutlookSyncInterval() As System.Int32
        Get
            Return nz(_EmployeeTable.fldOutlookSyncInterval, 0)
        End Get

        Set(ByVal value As System.Int32)
            _EmployeeTable.fldOutlookSyncInterval = value
        End Set
    End Property
    Property OutlookSyncTo() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOutlookSyncTo, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOutlookSyncTo = value
        End Set
    End Property
    Property OutlookSyncFrom() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOutlookSyncFrom, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOutlookSyncFrom = value
        End Set
    End Property
    Property OutlookSyncCategories() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOutlookSyncCategories, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOutlookSyncCategories = value
        End Set
    End Property
    Property ComputerName() As System.String
        Get
            ' This is a plain string in the table. Nothing here fills it in from the running
            ' machine.
            Return nz(_EmployeeTable.fldComputerName, "")
        End Get

        Set(ByVal value As System.String)
            _EmployeeTable.fldComputerName = value
        End Set
    End Property
    Property IsSalary() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldIsSalary, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldIsSalary = value
        End Set
    End Property
    Property AlwaysConnectToQuickBooks() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldAlwaysConnectToQuickBooks, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldAlwaysConnectToQuickBooks = value
        End Set
    End Property
    Property Owner() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOwner, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOwner = value
        End Set
    End Property
    Property Officer() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldOfficer, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldOfficer = value
        End Set
    End Property
    Property Statutory() As System.Boolean
        Get
            Return nz(_EmployeeTable.fldStatutory, 0)
        End Get

        Set(ByVal value As System.Boolean)
            _EmployeeTable.fldStatutory = value
        End Set
    End Property

    ''' <summary>
    ''' This is held as Object like _HasChanged and converted to Boolean on each access. It is not
    ''' stored in the table, so replacing EmployeeTable leaves it unchanged.
    ''' </summary>
    Private _IsSelected As Object = False
    Public Property IsSelected() As Boolean
        Get
            Return _IsSelected
        End Get
        Set(ByVal value As Boolean)
            _IsSelected = value
        End Set
    End Property

    Private EmpSettings As EmployeeSettings

    ''' <summary>
    ''' Get and Set are empty from here through AutoUpdate. Reads return the type's default (False,
    ''' 0, Nothing, or an empty Point or Size), and assigned values are discarded. None of these
    ''' properties touches EmpSettings or the table.
    ''' </summary>
    Property ActivityListRefresh() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property LongActivityList() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property RunMaximized() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property AllowContactQuickAdd() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property MonthlyCalendarDisplaySubject() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property LargeDayCalendars() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property CalendarTimeSegment() As Integer
        Get

        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Property RealTimeCalendars() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property frmContactsWidth() As Integer
        Get

        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Property frmContactsHeight() As Integer
        Get

        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Property frmContactsLocation() As Point
        Get

        End Get
        Set(ByVal value As Point)

        End Set
    End Property

    Property LastLoginName() As String
        Get

        End Get
        Set(ByVal value As String)

        End Set
    End Property

    Property AL_Dock() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property AL_ToDos() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property AL_Calls() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property AL_Schedule() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property AL_Projects() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property AL_Assignments() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property AL_Documents() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property AL_Email() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property AL_Alerts() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property AL_Size() As System.Drawing.Size
        Get

        End Get
        Set(ByVal value As System.Drawing.Size)

        End Set
    End Property

    Property AL_Location() As Point
        Get

        End Get
        Set(ByVal value As Point)

        End Set
    End Property

    Public Property AL_SortBy() As Integer
        Get

        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Property AL_Descending() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property Default_Tab() As Integer
        Get

        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Property TS_ShowDate() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property TS_ShowProject() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property TS_ShowWCNumeric() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property TS_ShowWCDesc() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property TS_ShowAcctNo() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property TS_ShowAssignment() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property TS_ShowStartEnd() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property TS_ShowBillableTime() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property TS_ShowBillableRate() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property TS_ShowNotes() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property Filter_ContactType() As String
        Get

        End Get
        Set(ByVal value As String)

        End Set
    End Property

    Property Filter_EntityType() As Integer
        Get

        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Property Filter_Profession() As Integer
        Get

        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Property Filter_AcctMgr() As Integer
        Get

        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Property Renewal_Reminder() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property ShowAcctNumber() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property ShowAcctNumFirst() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property ContactListLine1() As Integer
        Get

        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Property ContactListLine2() As Integer
        Get

        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Property InfoCenterHeight() As Integer
        Get

        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Property TS_ClientOnly() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Property AutoUpdate() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' The stream backs the images the FormLetterSignature getter hands out. Closing or replacing
    ''' it affects images already returned.
    ''' </summary>
    Private SignatureStream As IO.Stream
    ''' <summary>
    ''' The signature image lives in an Images folder under the application directory, named after
    ''' FullName plus ".png". Employees with the same FullName share one file. An empty FullName
    ''' gives a file called just ".png".
    ''' </summary>
    Property FormLetterSignature() As Bitmap
        Get
            ' The getter has two paths. The first successful read opens the PNG and keeps its
            ' stream, and later reads decode again from that kept stream.
            Try
                ' SignatureStream stays Nothing until a file is found here or the setter saves
                ' one. After that this test never succeeds again, so the file path is not rebuilt,
                ' and a later FullName change does not alter what is read.
                If SignatureStream Is Nothing Then
                    ' DirectoryPath is the folder of the running application. The signature files
                    ' therefore sit beside the program, and creating the Images folder needs write
                    ' access there.
                    Dim myPath As String = My.Application.Info.DirectoryPath
                    ' The setter builds the same folder and file path, so a file it saves is the
                    ' one this branch opens on a later read.
                    Dim myDirectory As New IO.DirectoryInfo(myPath & "\Images")
                    ' DirectoryInfo.Create does nothing when the folder already exists, so the
                    ' Exists test only saves a call. A folder that cannot be created throws here
                    ' and falls to the Catch.
                    If myDirectory.Exists = False Then myDirectory.Create()
                    ' The second FullName is this employee's FullName property, not the
                    ' directory's. A name with characters not allowed in a path makes FileInfo
                    ' throw, and the Catch below then draws a fresh signature instead.
                    Dim myFile As New IO.FileInfo(myDirectory.FullName & "\" & FullName & ".png")

                    ' If the file is removed between this test and OpenRead, OpenRead throws and
                    ' the Catch supplies a drawn signature instead.
                    If myFile.Exists Then
                        ' OpenRead shares the file for reading only. While SignatureStream is
                        ' open, the file cannot be deleted, which is why the setter closes the
                        ' stream first.
                        SignatureStream = myFile.OpenRead
                        ' Image.FromStream needs its stream to stay open for as long as the image
                        ' is used. That is why the stream is kept in SignatureStream rather than
                        ' closed here, and why the file stays open for reading after this returns.
                        Dim i As Image = Image.FromStream(SignatureStream)
                        ' Image.FromStream on a PNG yields a Bitmap, so the implicit narrowing to
                        ' the Bitmap return type succeeds.
                        Return i
                    Else
                        ' A drawn signature is returned but not saved. SignatureStream stays
                        ' Nothing, so every read redraws it until the setter stores a file.
                        Return CreateEmployeeSignature()
                    End If
                Else
                    ' This reuses the stream opened on an earlier read. Each call builds a new
                    ' Image over that same stream.
                    SignatureStream.Position = 0
                    ' The image is decoded anew from the start of the stream. Drawing onto a
                    ' bitmap returned earlier does not change what this read returns.
                    Dim i As Image = Image.FromStream(SignatureStream)
                    ' The value is declared as Image and narrowed to Bitmap on return, as in the
                    ' first branch.
                    Return i
                End If
            Catch ex As Exception
                ' Any failure in the Try block falls back to a freshly drawn signature. This
                ' covers creating the folder, opening the file or decoding it. Nothing is written
                ' to disk on this path.
                Return CreateEmployeeSignature()
            End Try
        End Get
        Set(ByVal value As Bitmap)
            ' close open stream
            If SignatureStream IsNot Nothing Then
                ' The stream must be closed before the file is deleted below, because OpenRead
                ' holds the file open. The field still refers to the closed stream until it is
                ' reassigned after saving. If Save throws, the getter's Catch handles the next
                ' read.
                SignatureStream.Close()
            End If

            ' The setter repeats the getter's folder logic, so saving a signature also creates the
            ' Images folder when it is missing.
            Dim myPath As String = My.Application.Info.DirectoryPath
            Dim myDirectory As New IO.DirectoryInfo(myPath & "\Images")
            If myDirectory.Exists = False Then myDirectory.Create()
            ' Unlike the getter, nothing here catches errors. A FullName that is not valid in a
            ' path, or a folder that cannot be written, throws to the caller.
            Dim myFile As New IO.FileInfo(myDirectory.FullName & "\" & FullName & ".png")

            ' An existing file is deleted and then rewritten. The delete works only because this
            ' instance's stream was closed above. OpenRead shares the file for reading only, so
            ' another Employee with the same FullName that still holds the file open makes Delete
            ' throw.
            If myFile.Exists Then
                ' By the time value.Save runs, the old file is gone. If value is Nothing or the
                ' save fails, the employee is left with no stored signature.
                myFile.Delete()
            End If

            ' Pass a Bitmap that does not depend on SignatureStream. That stream was closed above,
            ' and an image the getter built from it may no longer be readable.
            value.Save(myFile.FullName, System.Drawing.Imaging.ImageFormat.Png)
            ' The file is reopened and held open so later reads serve the saved image from this
            ' stream. It stays locked against deletion until the setter runs again or the
            ' employee is disposed.
            SignatureStream = myFile.OpenRead
        End Set
    End Property

#End Region

    ''' <summary>
    ''' A fresh tblEmployee is created so the field properties have a table to read and write from
    ''' the start.
    ''' </summary>
    Public Sub New()
        ' HasChanged and IsSelected start False from their initializers, and SignatureStream
        ' starts as Nothing. The first FormLetterSignature read therefore looks for the PNG file.
        EmployeeTable = New tblEmployee
    End Sub

    ''' <summary>
    ''' The field properties use this table directly, so it must be set before any of them are read
    ''' or assigned.
    ''' </summary>
    Public Sub New(ByVal Employee_Table As tblEmployee)
        ' The argument is stored without checks. The other fields start as in the parameterless
        ' constructor: HasChanged and IsSelected are False and no signature stream is open.
        EmployeeTable = Employee_Table
    End Sub

    ''' <summary>
    ''' This reads the registry, not the table. It can return a different number from this
    ''' instance's EmployeeID property, and it gives the same answer for every Employee object in
    ''' the process.
    ''' </summary>
    Public Function GetCurrentEmployeeID() As Integer
        ' return employeeID of current logged in user from the registry
        Dim key As Microsoft.Win32.RegistryKey
        ' This reads HKEY_CURRENT_USER, so the value belongs to the Windows user running the
        ' program, not to this Employee instance.
        key = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Dormetro\SecAttr")
        ' A missing key gives 0, the same as a missing value below. Callers cannot tell the two
        ' apart.
        If key Is Nothing Then Return 0
        ' GetValue returns 0 when the EmployeeID value is absent. A stored value is implicitly
        ' converted to Integer, so a numeric string converts and a non-numeric one throws
        ' InvalidCastException.
        Using key
            ' Using closes the registry key on every exit, including when the conversion throws
            ' InvalidCastException.
            Return key.GetValue("EmployeeID", 0)
        End Using
    End Function

    ''' <summary>
    ''' This builds a 284 by 85 white bitmap with three left-aligned lines: the name, a title or
    ''' company address, and a phone. It is drawn fresh on every call and never saved, and the
    ''' returned Bitmap is the caller's to dispose.
    ''' </summary>
    Public Function CreateEmployeeSignature() As System.Drawing.Image
        Dim name As String
        ' myTitle ends up holding either Title or the company address, whichever is drawn as the
        ' second line.
        Dim myTitle As String
        Dim phone As String

        ' Only the values needed for drawing are read inside the Using block. Nothing from
        ' MyCompany is used after it is disposed.
        Using MyCompany As New MyCompany(0)
            ' set the employee variables
            name = FullName
            ' These read the current table, so edits to Title or WorkPhone already show in the
            ' drawn image, even if no other code has saved the table.
            myTitle = Title
            phone = WorkPhone
            ' VB's string = treats Nothing as equal to "", so a Nothing title also takes the
            ' company address in its place.
            If myTitle = "" Then
                ' Worked case: with an empty Title, AddressLine1 "A" and AddressLine2 "B" give "A,
                ' B". With AddressLine2 empty, the line is just "A".
                myTitle = MyCompany.MyCompany1.AddressLine1
                ' The <> comparison treats Nothing as an empty string, so a Nothing AddressLine2
                ' adds no comma either.
                If MyCompany.MyCompany1.AddressLine2 <> "" Then myTitle &= ", " & MyCompany.MyCompany1.AddressLine2
            End If
            ' As with the title, a Nothing WorkPhone counts as empty here and is replaced by the
            ' company's VoicePhone1, with no extension added.
            If phone <> "" Then
                ' For an Integer, PhoneExt <> Nothing compares against 0, so an extension of 0 is
                ' left off. Extension 12 gives phone & " x12".
                If PhoneExt <> Nothing Then phone &= " x" & PhoneExt
            Else
                ' If VoicePhone1 is empty as well, the third line is drawn as an empty string.
                phone = MyCompany.MyCompany1.VoicePhone1
            End If
        End Using

        ' now draw the employee signature on the signature canvas
        Dim nameFont As New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        ' Both fonts are sized in points, the Font default unit. Their pixel height therefore
        ' depends on the resolution of the Graphics that measures them, and MeasureString below
        ' reports that height.
        Dim infoFont As New Font("Arial", 11)

        ' Size is a structure, so myPadding starts at 0 by 0 without New and is then given the
        ' canvas size.
        Dim myPadding As System.Drawing.Size
        ' The canvas is a fixed 284 by 85 pixels. Text that measures wider, or lines pushed below
        ' 85, are cut off at the edge rather than resizing the image.
        myPadding.Width = 284
        ' With a name height of 22.4 and title and phone heights of 17.5, the phone line starts at
        ' y = 53 and ends near 70.5. Three lines of that size fit inside the 85-pixel height.
        myPadding.Height = 85

        ' draw the employee signature graphic
        Dim myGraphicImage As New Bitmap(myPadding.Width, myPadding.Height)
        ' The Graphics draws straight into the bitmap's pixels. Once it is disposed below, the
        ' bitmap keeps the drawing and can be returned.
        Dim myGraphics As Graphics = Graphics.FromImage(myGraphicImage)

        ' now determine text size
        Dim nameSize As SizeF = myGraphics.MeasureString(name, nameFont)
        ' Only the Height of these measurements feeds the layout. nameSize.Height places the title
        ' line, and together with titleSize.Height it places the phone line.
        Dim titleSize As SizeF = myGraphics.MeasureString(myTitle, infoFont)
        Dim phoneSize As SizeF = myGraphics.MeasureString(phone, infoFont)

        ' Every line shares x = 5, so the text is left-aligned. Only the y values depend on the
        ' measured heights.
        Dim namePoint As Point = New Point(5, 5)
        ' MeasureString returns Single heights, which are implicitly converted to Integer for
        ' Point. That conversion rounds to nearest, with ties going to even. A name height of 22.4
        ' puts the title at y = 32.
        Dim titlePoint As Point = New Point(5, nameSize.Height + 10)
        ' The phone line sits 3 pixels below the title. With name height 22.4 and title height
        ' 17.5, y = 22.4 + 10 + 17.5 + 3 = 52.9, rounded to 53.
        Dim phonePoint As Point = New Point(5, nameSize.Height + 10 + titleSize.Height + 3)

        ' A new Bitmap starts fully transparent. Filling it white first keeps the saved PNG from
        ' having a transparent background behind the text.
        myGraphics.FillRectangle(Brushes.White, 0, 0, myPadding.Width, myPadding.Height)
        ' DrawString takes Single coordinates, so the Integer point values widen without change.
        ' Any rounding already happened when the points were built.
        myGraphics.DrawString(name, nameFont, Brushes.Black, namePoint.X, namePoint.Y)
        myGraphics.DrawString(myTitle, infoFont, Brushes.Black, titlePoint.X, titlePoint.Y)
        myGraphics.DrawString(phone, infoFont, Brushes.Black, phonePoint.X, phonePoint.Y)
        ' The Graphics is released before returning. The bitmap is not, since it is the result.
        myGraphics.Dispose()
        ' The fonts are needed only for MeasureString and DrawString above, so they are released
        ' here rather than left to the garbage collector.
        nameFont.Dispose()
        infoFont.Dispose()

        ' The declared return type is Image, but the object is a Bitmap. That lets
        ' FormLetterSignature return it as a Bitmap through implicit narrowing.
        Return myGraphicImage
    End Function

    ''' <summary>
    ''' Both divisions are floating point, and the result is implicitly rounded to Integer with ties
    ''' going to even. Canvas 284 and object 101 give 142 - 50.5 = 91.5, which becomes 92. An object
    ''' wider than the canvas gives a negative offset: 284 and 300 give -8.
    ''' </summary>
    Private Function CalculateCenterOffset(ByVal CanvasWidth As Integer, ByVal ObjectWidth As Integer) As Integer
        ' returns the coordinate where an object can be drawn that will center it on the canvas
        Return (CanvasWidth / 2) - (ObjectWidth / 2)
    End Function

    ''' <summary>
    ''' The first Dispose call sets this, which keeps the stream close and the table release from
    ''' running again.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The signature stream is closed and the table reference is cleared, whatever the value of
        ' disposing. Every field property goes through EmployeeTable, so use them only before Dispose.
        If Not Me.disposedValue Then
            ' Closing releases the read lock the getter or setter took on the PNG, so the file can
            ' be replaced afterwards. If an earlier set left this stream closed, closing it again
            ' has no further effect.
            If SignatureStream IsNot Nothing Then SignatureStream.Close()
            ' Only the reference is cleared. The tblEmployee object is neither saved nor disposed
            ' here.
            EmployeeTable = Nothing
        End If
        ' The flag is set on every call. A second Dispose finds it already True and clears nothing
        ' further.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Dispose(True) has already released the table, so finalization has nothing left to do for
        ' this object.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
