''' <summary>
''' Holds one merge field for form letters: a display description, a key that is stored bare and
''' read back wrapped in &lt;&lt; &gt;&gt;, and two integers for the field's type and ID. The
''' four-argument constructor fills everything through the property setters, while the parameterless
''' one leaves the defaults for callers to set afterwards. The nested MergeFieldName enum names the
''' ID numbers, so a FieldID can be cast to a member or compared against one.
''' </summary>
Public Class MergeField
#Region " Private Members "

    Private _Title As String = ""
    ''' <summary>
    ''' Starts empty, so Key on a new instance reads "&lt;&lt;&gt;&gt;" until a name is assigned.
    ''' </summary>
    Private _Field As String = ""
    Private _FieldType As Integer = 0
    ''' <summary>
    ''' Both integers default to 0, and no MergeFieldName member has the value 0, so an unset
    ''' FieldID never matches a named field.
    ''' </summary>
    Private _FieldID As Integer = 0

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its default, so callers must set Key, FieldType and FieldID
    ''' themselves, for example with an object initializer.
    ''' </summary>
    Public Sub New()
        ' Parameterless constructor.
    End Sub

    ''' <summary>
    ''' mKey should be the bare field name without the &lt;&lt; &gt;&gt; markers, since Key adds
    ''' them.
    ''' </summary>
    Public Sub New(ByVal Desc As String, ByVal mKey As String, ByVal fType As Integer, ByVal fID As Integer)
        ' Create new direct entried Merge Field.
        Description = Desc
        Key = mKey
        ' Neither integer is range-checked, so an ID outside the enum is stored as given.
        FieldType = fType
        FieldID = fID
    End Sub

#End Region

#Region " Properties "

    Public Property Description() As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
        End Set
    End Property

    Public Property Key() As String
        Get
            ' The bare name is wrapped on every read, so "Name" reads back as "<<Name>>".
            ' Assigning a read Key back to the setter doubles the brackets.
            Return "<<" & _Field & ">>"
        End Get
        Set(ByVal value As String)
            ' Stored exactly as given, with no trimming or marker stripping; assigning Nothing
            ' still reads "<<>>", because & treats Nothing as an empty string.
            _Field = value
        End Set
    End Property

    Public Property FieldType() As Integer
        Get
            Return _FieldType
        End Get
        Set(ByVal value As Integer)
            _FieldType = value
        End Set
    End Property

    Public Property FieldID() As Integer
        Get
            Return _FieldID
        End Get
        Set(ByVal value As Integer)
            _FieldID = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The merge fields by name; each value is the field ID that FormLetterTemplate merges by
    ''' (appointment 1-9 and 89, contact 10-55, project 57-88).
    ''' </summary>
    Public Enum MergeFieldName
        AppointmentDate = 1
        AppointmentStartTime = 2
        AppointmentDuration = 3
        AppointmentNotes = 4
        ClientSalutation = 5
        CurrentYear = 6
        CurrentDate = 7
        CurrentStaff = 8
        DateandTimeofAppttoClient = 9
        ''' <summary>
        ''' Declared with the appointment fields but numbered after the project block, so 89 casts
        ''' to AppointmentType and not to a project field.
        ''' </summary>
        AppointmentType = 89
        PhoneNumberExtra2 = 10
        ''' <summary>
        ''' Numbers 11, 45, 46 and 56 have no member, so casting one of them gives an unnamed value
        ''' whose ToString is just the digits, for example "11".
        ''' </summary>
        PhoneNumberExtra2Desc = 12
        Pager = 13
        PhoneNumberCustomerService = 14
        PhoneNumberTechSupport = 15
        ClientSocialSecurityNumber = 16
        ClientTIN = 17
        CustomerNumber = 18
        AccountNumber = 19
        AddressLine1 = 20
        AddressLine2 = 21
        City = 22
        StateName = 23
        ZipCode = 24
        ClientEmail = 25
        ClientWebite = 26
        AssignedTeamMember = 27
        FYEndDate = 28
        EntityType = 29
        ClientType = 30
        ProgramStatus = 31
        ClientCategory = 32
        ClientCategoryDescription = 33
        ClientCompanyName = 34
        ClientFirstName = 35
        ClientLastName = 36
        ClientTitle = 37
        PhoneNumberOffice = 38
        PhoneNumberFax = 39
        PhoneNumberOfficeExt = 40
        PhoneNumberHome = 41
        PhoneNumberCellular = 42
        PhoneNumberExtra1 = 43
        PhoneNumberExtra1Descr = 44
        ClientFee = 47
        DateofInitialInterview = 48
        DateofBirth = 49
        ClientReferral = 50
        ClientSince = 51
        Nationality = 52
        InternationalPhoneNumber = 53
        StateBoardAccountingNo = 54
        EDDNumber = 55
        ''' <summary>
        ''' The project fields run from 57 to 88 without gaps, so a project ID can be checked with a
        ''' simple range test.
        ''' </summary>
        Project_Name = 57
        Project_Manager = 58
        Project_Location = 59
        Project_Status = 60
        Project_AssignedMember = 61
        Project_CompanyName = 62
        Project_Address1 = 63
        Project_Address2 = 64
        Project_City = 65
        Project_ZipCode = 66
        Project_Salutation = 67
        Project_CLientName = 68
        Project_State = 69
        Project_AccountNumber = 70
        Project_EmailAddress = 71
        Project_ClientFEIN = 72
        Project_FeeOriginal = 73
        Project_Year = 74
        Project_DueDate = 75
        Project_1stExtTaxFiling = 76
        Project_2ndExtTaxFiling = 77
        Project_1stEstiTaxFiling = 78
        Project_2ndEstiTaxFiling = 79
        Project_3rdEstiTaxFiling = 80
        Project_4thEstiTaxFiling = 81
        Project_ClientFirstName = 82
        Project_DueDateMinus1Month = 83
        Project_DueDateMonth = 84
        Project_DueDatePlus1Month = 85
        Project_DueDateMinus1MonthYear = 86
        Project_DueDateMonthYear = 87
        Project_DueDatePlus1MonthYear = 88
    End Enum
End Class
