' Holds a form letter's text, graphics and address fields, fills merge-field placeholders in its
' Title, Body and Signature from database records, and renders letterhead and signature images.
' Setting FormLetterType loads the list of merge fields. One of the ReplaceMergeFieldData
' overloads then looks up the contact by ID and rewrites each of the three texts through
' InsertFieldData and a matching ReplaceMergeField, which swaps each field's Key for a value taken
' from the contact, appointment or project. Shared helpers pick a letterhead or signature image,
' falling back from a file in the current directory to a bitmap drawn from the company record.
' Another shared helper builds a SQL connection string from per-user registry values.
Imports System.IO

Public Class FormLetterTemplate2

    Private _title As String
    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
        End Set
    End Property

    Private _body As String
    Public Property Body() As String
        Get
            Return _body
        End Get
        Set(ByVal value As String)
            _body = value
        End Set
    End Property

    Private _signature As String
    Public Property Signature() As String
        Get
            Return _signature
        End Get
        Set(ByVal value As String)
            _signature = value
        End Set
    End Property

    Private _header As String
    Public Property Header() As String
        Get
            Return _header
        End Get
        Set(ByVal value As String)
            _header = value
        End Set
    End Property

    Private _footer As String
    Public Property Footer() As String
        Get
            Return _footer
        End Get
        Set(ByVal value As String)
            _footer = value
        End Set
    End Property

    ''' <summary>
    ''' Backing field for the letter type; its setter also reloads FieldList, so the type and the
    ''' field list stay paired.
    ''' </summary>
    Private _formlettertype As LinqLayer.FormLetter.Form_Letter_Type
    Public Property FormLetterType() As LinqLayer.FormLetter.Form_Letter_Type
        Get
            Return _formlettertype
        End Get
        Set(ByVal value As LinqLayer.FormLetter.Form_Letter_Type)
            _formlettertype = value
            'Also get the field list for this form letter type to make sure it is ready for merge
            Dim fm As New LinqLayer.FormLetterManager(value)
            ' FieldList is assigned only here, so FormLetterType must be set before any
            ' ReplaceMergeFieldData call; otherwise the merge loops iterate Nothing and fail. Each
            ' set builds a new FormLetterManager and replaces the whole list, but text already
            ' merged into Body, Signature or Title is not restored.
            FieldList = fm.GetFormLetterFields(value)
        End Set
    End Property

    Private _signaturegraphic As Image
    Public Property SignatureGraphic() As Image
        Get
            Return _signaturegraphic
        End Get
        Set(ByVal value As Image)
            _signaturegraphic = value
        End Set
    End Property
    ''' <summary>
    ''' Encodes the current signature image as PNG on every read, so each access produces a fresh
    ''' array; returns Nothing rather than an empty array when no image is set, and callers must
    ''' handle that case.
    ''' </summary>
    Public ReadOnly Property SignatureGraphicAsBytes() As Byte()
        Get
            If SignatureGraphic Is Nothing Then Return Nothing
            Dim sigBuffer As New MemoryStream()
            SignatureGraphic.Save(sigBuffer, System.Drawing.Imaging.ImageFormat.Png)
            Return sigBuffer.ToArray()
        End Get
    End Property

    Private _letterhead As Image
    Public Property LetterheadGraphic() As Image
        Get
            Return _letterhead
        End Get
        Set(ByVal value As Image)
            _letterhead = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the signature bytes, this does not yield Nothing for a missing image. With no
    ''' LetterheadGraphic it draws a temporary letterhead from the company record, encodes it, and
    ''' disposes it on leaving the Using block, since only the byte array is kept. Either branch
    ''' re-encodes as PNG on each read.
    ''' </summary>
    Public ReadOnly Property LetterheadAsBytes() As Byte()
        Get
            If LetterheadGraphic Is Nothing Then
                Using newheader As Image = CreateLetterheadFromText()
                    Dim letterBuffer As New MemoryStream()
                    newheader.Save(letterBuffer, System.Drawing.Imaging.ImageFormat.Png)
                    Return letterBuffer.ToArray()
                End Using
            Else
                Dim letterBuffer As New MemoryStream()
                LetterheadGraphic.Save(letterBuffer, System.Drawing.Imaging.ImageFormat.Png)
                Return letterBuffer.ToArray()
            End If
        End Get
    End Property

    Private _printonletterhead As Boolean = False
    Public Property PrintOnLetterhead() As Boolean
        Get
            Return _printonletterhead
        End Get
        Set(ByVal value As Boolean)
            _printonletterhead = value
        End Set
    End Property

    Private _MyCompanyName As String
    Public Property MyCompanyName() As String
        Get
            Return _MyCompanyName
        End Get
        Set(ByVal value As String)
            _MyCompanyName = value
        End Set
    End Property

    Private _MyAddress1 As String
    Public Property MyAddress1() As String
        Get
            Return _MyAddress1
        End Get
        Set(ByVal value As String)
            _MyAddress1 = value
        End Set
    End Property

    Private _MyAddress2 As String
    Public Property MyAddress2() As String
        Get
            Return _MyAddress2
        End Get
        Set(ByVal value As String)
            _MyAddress2 = value
        End Set
    End Property

    Private _MyCity As String
    Public Property MyCity() As String
        Get
            Return _MyCity
        End Get
        Set(ByVal value As String)
            _MyCity = value
        End Set
    End Property

    Private _MyState As String
    Public Property MyState() As String
        Get
            Return _MyState
        End Get
        Set(ByVal value As String)
            _MyState = value
        End Set
    End Property

    Private _MyZip As String
    Public Property MyZip() As String
        Get
            Return _MyZip
        End Get
        Set(ByVal value As String)
            _MyZip = value
        End Set
    End Property

    Private _CompanyName As String
    Public Property CompanyName() As String
        Get
            Return _CompanyName
        End Get
        Set(ByVal value As String)
            _CompanyName = value
        End Set
    End Property

    Private _Address1 As String
    Public Property Address1() As String
        Get
            Return _Address1
        End Get
        Set(ByVal value As String)
            _Address1 = value
        End Set
    End Property

    Private _Address2 As String
    Public Property Address2() As String
        Get
            Return _Address2
        End Get
        Set(ByVal value As String)
            _Address2 = value
        End Set
    End Property

    Private _City As String
    Public Property City() As String
        Get
            Return _City
        End Get
        Set(ByVal value As String)
            _City = value
        End Set
    End Property

    Private _State As String
    Public Property State() As String
        Get
            Return _State
        End Get
        Set(ByVal value As String)
            _State = value
        End Set
    End Property

    Private _Zip As String
    Public Property Zip() As String
        Get
            Return _Zip
        End Get
        Set(ByVal value As String)
            _Zip = value
        End Set
    End Property

    Private _EmployeeName As String
    Public Property EmployeeName() As String
        Get
            Return _EmployeeName
        End Get
        Set(ByVal value As String)
            _EmployeeName = value
        End Set
    End Property

    Private _DateTimeString As String
    Public Property DateTimeString() As String
        Get
            Return _DateTimeString
        End Get
        Set(ByVal value As String)
            _DateTimeString = value
        End Set
    End Property

    Private _LabelApptString As String
    Public Property LabelApptString() As String
        Get
            Return _LabelApptString
        End Get
        Set(ByVal value As String)
            _LabelApptString = value
        End Set
    End Property

    ''' <summary>
    ''' Built from Address1 and Address2, not the My-prefixed fields. VB compares Nothing as equal
    ''' to an empty string, so a missing Address2 is skipped too: Address1 "A" with Address2 "B"
    ''' gives "A, B", and with Address2 empty gives "A".
    ''' </summary>
    Public ReadOnly Property MyAddressString() As String
        Get
            Dim outstring As String = Address1
            If Address2 <> "" Then
                outstring &= ", " & Address2
            End If

            Return outstring
        End Get
    End Property

    Public ReadOnly Property MyCityStZipString() As String
        Get
            ' The comma and spaces are always inserted: City "X", State "Y", Zip "1" gives "X, Y
            ' 1", while all three empty still gives a comma followed by two spaces.
            Return String.Format("{0}, {1} {2}", City, State, Zip)
        End Get
    End Property

    ''' <summary>
    ''' Mirror of MyAddressString but drawn from MyAddress1 and MyAddress2; the same
    ''' empty-or-Nothing rule drops the second part and its comma.
    ''' </summary>
    Public ReadOnly Property AddressString() As String
        Get
            Dim outstring As String = MyAddress1
            If MyAddress2 <> "" Then
                outstring &= ", " & MyAddress2
            End If

            Return outstring
        End Get
    End Property
    Public ReadOnly Property CityStZipString() As String
        Get
            ' Same layout and empty-value behavior as MyCityStZipString, but from MyCity, MyState
            ' and MyZip.
            Return String.Format("{0}, {1} {2}", MyCity, MyState, MyZip)
        End Get
    End Property
    Public ReadOnly Property LabelApptDateTimeString() As String
        Get
            ' Joins with a single space even when either part is empty, so an empty label leaves a
            ' leading space before the date text.
            Return LabelApptString & " " & DateTimeString
        End Get
    End Property

    ''' <summary>
    ''' Merge fields for the current FormLetterType. Each entry pairs a FieldID, which selects a
    ''' Case in the ReplaceMergeField overloads, with the Key text that is replaced in the letter.
    ''' It stays Nothing until FormLetterType is set.
    ''' </summary>
    Private FieldList As List(Of LinqLayer.MergeField)

    ''' <summary>
    ''' Merges contact-only fields into Body, Signature and Title, overwriting each property with
    ''' its merged text. Because the properties are replaced in place, a second call works on
    ''' already merged text, where keys that were filled are no longer present.
    ''' </summary>
    Public Sub ReplaceMergeFieldData(ByVal ContactID As Integer)
        Body = InsertFieldData(ContactID, Body)
        Signature = InsertFieldData(ContactID, Signature)
        Title = InsertFieldData(ContactID, Title)
    End Sub
    ''' <summary>
    ''' Appointment variant. Only the IDs handled by the Schedule overload of ReplaceMergeField (1
    ''' through 9 and 89 through 94) are filled, so contact fields such as 20 or 34 remain as their
    ''' keys unless the contact-only overload is also run.
    ''' </summary>
    Public Sub ReplaceMergeFieldData(ByVal ContactID As Integer, ByVal Appt As LinqLayer.Schedule)
        'Use the Field Lib to replace merge fields in the Body, Signature, and Title
        Body = InsertFieldData(ContactID, Appt, Body)
        Signature = InsertFieldData(ContactID, Appt, Signature)
        Title = InsertFieldData(ContactID, Appt, Title)
    End Sub

    ''' <summary>
    ''' Project variant covering IDs 57 through 88; company, address and person values still come
    ''' from the contact looked up by ContactID.
    ''' </summary>
    Public Sub ReplaceMergeFieldData(ContactID As Integer, project As LinqLayer.Project)
        Body = InsertFieldData(ContactID, project, Body)
        Signature = InsertFieldData(ContactID, project, Signature)
        Title = InsertFieldData(ContactID, project, Title)
    End Sub

    ''' <summary>
    ''' Loads the contact by ID and returns the text merged for it. Each call opens its own
    ''' ContactManager, so one ReplaceMergeFieldData call queries the contact three times. If the
    ''' manager yields no contact, the result is an empty string and the caller's text is replaced
    ''' by it; if it yields several, each merge starts again from the original text and the last
    ''' contact's result is kept.
    ''' </summary>
    Private Function InsertFieldData(ByVal ContactID As Integer, ByVal Appt As LinqLayer.Schedule, ByVal currentField As String) As String
        Dim outstring As String = ""
        Using cm As New LinqLayer.ContactManager(ContactID, LinqLayer.ContactManager.ID_Type.ContactID, -1)
            For Each person As LinqLayer.Contact In cm
                outstring = ReplaceMergeField(currentField, person, Appt)
            Next
        End Using
        Return outstring
    End Function

    ''' <summary>
    ''' Same lookup, empty-result and last-contact behavior as the Schedule overload, but it merges
    ''' only contact fields.
    ''' </summary>
    Private Function InsertFieldData(ByVal ContactID As Integer, ByVal currentField As String) As String
        Dim outstring As String = ""
        Using cm As New LinqLayer.ContactManager(ContactID, LinqLayer.ContactManager.ID_Type.ContactID, -1)
            For Each person As LinqLayer.Contact In cm
                outstring = ReplaceMergeField(currentField, person)
            Next
        End Using
        Return outstring
    End Function

    ''' <summary>
    ''' Project counterpart of the lookups above; the contact comes from ContactID while job values
    ''' come from the project argument.
    ''' </summary>
    Private Function InsertFieldData(ContactID As Integer, ByVal project As LinqLayer.Project, currentField As String) As String
        Dim outstring As String = ""
        Using cm As New LinqLayer.ContactManager(ContactID, LinqLayer.ContactManager.ID_Type.ContactID, -1)
            For Each person As LinqLayer.Contact In cm
                outstring = ReplaceMergeField(currentField, person, project)
            Next
        End Using
        Return outstring
    End Function

    ''' <summary>
    ''' Appointment merge: walks every field in FieldList and, for the IDs it knows, replaces all
    ''' occurrences of that field's Key in the running text. IDs it does not list fall through the
    ''' Select and leave the text as it was, so contact or project keys survive this pass.
    ''' </summary>
    Private Function ReplaceMergeField(ByVal text As String, ByVal Person As LinqLayer.Contact, ByVal Appt As LinqLayer.Schedule) As String
        Dim outstring As String = text
        For Each field As LinqLayer.MergeField In FieldList
            Select Case field.FieldID
                Case 1
                    '[Sche Date] - Current Appointment Date    
                    outstring = outstring.Replace(field.Key, Appt.ScheduleDate.ToShortDateString)
                Case 2
                    '[Sche Time] - Current Appointment Start Time
                    outstring = outstring.Replace(field.Key, Appt.ScheduleBegin.ToShortTimeString)
                Case 3
                    '[Sche Length] - Current Appointment Duration
                    Dim span As TimeSpan = Appt.ScheduleEnd.Subtract(Appt.ScheduleBegin)
                    ' Uses the Hours and Minutes components of the span, not totals, so whole days
                    ' do not appear; an appointment from 9:00 to 10:30 gives "1 Hours, 30
                    ' Minutes".
                    outstring = outstring.Replace(field.Key, String.Format("{0} Hours, {1} Minutes", span.Hours, span.Minutes))
                Case 4
                    '[Sche Descr] - Current Appointment Notes    
                    outstring = outstring.Replace(field.Key, Appt.Notes)
                Case 5
                    '[Contact Greet] - Salutation greeting used when Dear person    
                    Dim greeting As String = ""
                    ' Tries Salutation, then PrintAs, first name, last name and company name,
                    ' keeping the first that is not blank after trimming; a contact with only a
                    ' last name is greeted by that last name. If every candidate is blank, the
                    ' company name is used as it is.
                    greeting = Person.Salutation
                    If Trim(greeting) = "" Then greeting = Person.PrintAs
                    If Trim(greeting) = "" Then greeting = Person.FirstName
                    If Trim(greeting) = "" Then greeting = Person.LastName
                    If Trim(greeting) = "" Then greeting = Person.CompanyName

                    outstring = outstring.Replace(field.Key, greeting)
                Case 6
                    '[Sche Year] - Year of Current Appointment    
                    outstring = outstring.Replace(field.Key, Appt.ScheduleBegin.Year)
                Case 7
                    '[People Visit] - List of people selected for multi person event    
                Case 8
                    '[Sche Employee] - Name of Employee that is performing Appointment    
                    Using cx As New LinqLayer.EmployeeManager(Appt.EmployeeID)
                        For Each staffTask As LinqLayer.Employee In cx
                            outstring = outstring.Replace(field.Key, staffTask.FullName)
                            Exit For
                        Next
                    End Using
                Case 9
                    '[Sche Date Full] - Current Appointment Date with full format    
                    outstring = outstring.Replace(field.Key, Appt.ScheduleBegin.ToLongDateString)
                Case 89
                    '[Sche Type] - Current Appointment Type    
                    Using Cx As New LinqLayer.EventTypeManager
                        For Each evType As LinqLayer.EventType In Cx
                            If evType.EventTypeID = Appt.ScheduleTypeID Then
                                outstring = outstring.Replace(field.Key, evType.Description)
                                Exit For
                            End If
                        Next
                    End Using

                ' IDs 90 to 94 copy the contact's five custom values straight into the appointment
                ' merge.
                Case 90
                    '[Custom 1 Field] - Variable Field 1    
                    outstring = outstring.Replace(field.Key, Person.Custom1)
                Case 91
                    '[Custom 2 Field] - Variable Field 2    
                    outstring = outstring.Replace(field.Key, Person.Custom2)
                Case 92
                    '[Custom 3 Field] - Variable Field 3    
                    outstring = outstring.Replace(field.Key, Person.Custom3)
                Case 93
                    '[Custom 4 Field] - Variable Field 4    
                    outstring = outstring.Replace(field.Key, Person.Custom4)
                Case 94
                    '[Custom 5 Field] - Variable Field 5    
                    outstring = outstring.Replace(field.Key, Person.Custom5)
            End Select
        Next

        Return outstring
    End Function
    ''' <summary>
    ''' Contact merge for IDs 10 to 56. Appointment and project IDs, and any ID not listed, leave
    ''' their keys in place. Each case inserts the contact property it reads, replacing every
    ''' occurrence of the key.
    ''' </summary>
    Private Function ReplaceMergeField(ByVal text As String, ByVal Person As LinqLayer.Contact) As String
        Dim outstring As String = text

        For Each field As LinqLayer.MergeField In FieldList
            Select Case field.FieldID
                Case 10
                    '[Contact Extra 2] - Extra Contact Phone Number 2    
                    outstring = outstring.Replace(field.Key, Person.ExtraPhone2)
                Case 12
                    '[Extra Description 2] - Extra Contact Phone Number 2 Label    
                    outstring = outstring.Replace(field.Key, Person.ExtraPhone2Desc)
                Case 13
                    '[Contact Pager] - Contact Pager Phone Number    
                    outstring = outstring.Replace(field.Key, Person.Pager)
                Case 14
                    '[Contact Extra 3] - Extra Contact Phone Number 3    
                    outstring = outstring.Replace(field.Key, Person.CustServPhone)
                Case 15
                    '[Contact Extra 4] - Extra Contact Phone Number 4    
                    outstring = outstring.Replace(field.Key, Person.TechSupportPhone)
                Case 16
                    '[Contact SSN] - Contact Social Security Number    
                    outstring = outstring.Replace(field.Key, Person.SocialSecurityNum)
                Case 17
                    '[Contact FEIN] - Contact Company Tax Number    
                    outstring = outstring.Replace(field.Key, Person.FEIN)
                Case 18
                    '[Contact Extra 6] - Contact Extra 5 - Contact Code (ID)    
                    outstring = outstring.Replace(field.Key, Person.CustomerNumber)
                Case 19
                    '[Contact Extra 7] - Extra Account Number assigned by contact    
                    outstring = outstring.Replace(field.Key, Person.AccountNumber)
                Case 20
                    '[Contact Address 1] - Contact Street Address 1    
                    outstring = outstring.Replace(field.Key, Person.AddressLine1)
                Case 21
                    '[Contact Address 2] - Contact Street Address 2    
                    outstring = outstring.Replace(field.Key, Person.AddressLine2)
                Case 22
                    '[Contact City] - Contact City    
                    outstring = outstring.Replace(field.Key, Person.City)
                Case 23
                    '[Contact State] - Contact State    
                    outstring = outstring.Replace(field.Key, Person.StateName)
                Case 24
                    '[Contact Zip] - Contact Zip Code    
                    outstring = outstring.Replace(field.Key, Person.ZipCode)
                Case 25
                    '[Contact URL] - Contact Web Address    
                    outstring = outstring.Replace(field.Key, Person.EmailAddress)
                Case 26
                    '[Contact Email] - Contact Email Address    
                    Dim nameParts As String = Person.WebAddress
                    ' The stored value is split on "#" and the second piece, lowercased, is
                    ' inserted, so "Label#Target#" gives "target". A value without "#" leaves the
                    ' key in the text.
                    If nameParts.Split("#"c).Count > 1 Then outstring = outstring.Replace(field.Key, Person.WebAddress.Split("#"c)(1).ToLower)
                Case 27
                    '[Contact EA] - User Listed as Entered Accountant    
                    Using x As New LinqLayer.EmployeeManager(Person.AssignedEmpID)
                        For Each staffTask As LinqLayer.Employee In x
                            outstring = outstring.Replace(field.Key, staffTask.FullName)
                        Next
                    End Using
                ' ToShortDateString follows the current culture's short date pattern, so the same
                ' value can print in a different order on another machine; the same holds for the
                ' other date fields below.
                Case 28
                    '[Fiscal Year End] - Contact's Fiscal Year End (XX/XX/XXXX)    
                    outstring = outstring.Replace(field.Key, Person.FYEnding.ToShortDateString)
                Case 29
                    '[Contact Type] - Type of Contact Organization (e.g. Partnership, 1040, OSSCORP)    

                    Using x As New LinqLayer.EntityTypeManager
                        ' Matches the contact's EntityTypeID against every entity type and inserts
                        ' the first matching description; no match leaves the key.
                        For Each currentET As LinqLayer.EntityType In x
                            If currentET.EntityTypeID = Person.EntityTypeID Then
                                outstring = outstring.Replace(field.Key, currentET.Description)
                                Exit For
                            End If
                        Next
                    End Using

                Case 30
                    '[Contact App] - Contact Approach/App (e.g. Tax)    
                    Using x As New LinqLayer.ProfessionManager
                        ' Same lookup pattern as the entity type: the first profession whose ID
                        ' equals the contact's ProfessionID supplies the text.
                        For Each currentP As LinqLayer.Profession In x
                            If currentP.ProfessionID = Person.ProfessionID Then
                                outstring = outstring.Replace(field.Key, currentP.Description)
                                Exit For
                            End If
                        Next
                    End Using
                ' Both IDs resolve to the description of the contact's ContactTypeID, so templates
                ' using either key get the same text.
                Case 31, 33
                    '[Contact Status] - Current Contact Status (e.g. Open, Closed, Prospect)    
                    '[Org Apps] - User Selected Appplications Assigned to Contact    
                    Using cm As New LinqLayer.ContactTypeManager
                        For Each [cType] As LinqLayer.ContactType In cm
                            If [cType].ContactTypeID = Person.ContactTypeID Then
                                outstring = outstring.Replace(field.Key, [cType].Description)
                                Exit For
                            End If
                        Next
                    End Using
                Case 34
                    '[Contact Name] - Contact Company Name    
                    outstring = outstring.Replace(field.Key, Person.CompanyName)
                Case 35
                    '[Contact First Name] - First Name of Person Tied to Contact    
                    outstring = outstring.Replace(field.Key, Person.FirstName)
                Case 36
                    '[Contact Last Name] - Last Name of Person Tied to Contact    
                    outstring = outstring.Replace(field.Key, Person.LastName)
                Case 37
                    '[Contact Title] - Person's Title    
                    outstring = outstring.Replace(field.Key, Person.Title)
                Case 38
                    '[Contact Phone] - Contact Phone Number    
                    outstring = outstring.Replace(field.Key, Person.WorkPhone)
                Case 39
                    '[Contact Fax] - Contact Fax Number    
                    outstring = outstring.Replace(field.Key, Person.FaxPhone)
                Case 40
                    '[Contact Extension] - Contact Phone Extension    
                    outstring = outstring.Replace(field.Key, Person.WorkExtension)
                Case 41
                    '[Contact Phone 2] - Contact Home Phone Number    
                    outstring = outstring.Replace(field.Key, Person.HomePhone)
                Case 42
                    '[Contact Phone 3] - Contact Mobile Phone Number    
                    outstring = outstring.Replace(field.Key, Person.MobilePhone)
                Case 43
                    '[Contact Extra 1] - Extra Contact Phone Number 1    
                    outstring = outstring.Replace(field.Key, Person.ExtraPhone1)
                Case 44
                    '[Extra Description 1] - Extra Contact Phone Number 1 Label    
                    outstring = outstring.Replace(field.Key, Person.ExtraPhone1Desc)
                ' Custom numeric format with a literal dollar sign, a group separator and two
                ' decimals: 1234.5 becomes "$1,234.50" and 0 becomes "$0.00". The separator
                ' characters come from the current culture.
                Case 47
                    '[Contact Tax Fee] - Contact default Tax Fee    
                    outstring = outstring.Replace(field.Key, Person.TaxPrepFee.ToString("$#,##0.00"))
                Case 48
                    '[Contact DOI] - Contact Date of Incorporation    
                    outstring = outstring.Replace(field.Key, Person.DOI.ToShortDateString)
                Case 49
                    '[Contact DOB] - Date of Birth field (XX/XX/XXXX)    
                    outstring = outstring.Replace(field.Key, Person.DOB.ToShortDateString)
                Case 50
                    '[Contact Ref] - Referred By line from Contact Profile    
                    Using cx As New LinqLayer.ContactNameManager(True, Person.ReferredBy, False)
                        For Each cName As LinqLayer.ContactName In cx
                            outstring = outstring.Replace(field.Key, cName.Name)
                        Next
                    End Using
                Case 51
                    '[Contact Since] - The date this Contact was added to the system (Pulled from reg_DateEntered field)    
                    outstring = outstring.Replace(field.Key, Person.ClientSince.ToShortDateString)
                Case 52
                    '[Contact Country] - Contact Country from address tab    
                    outstring = outstring.Replace(field.Key, Person.Country)
                Case 53
                    '[Org International Number] - Contact main International Phone Number    
                    outstring = outstring.Replace(field.Key, Person.IntPhone)
                Case 54
                    '[State Board Number] - Contact field from the Contact Params Tab    
                    outstring = outstring.Replace(field.Key, Person.StateBoardNumber)
                Case 55
                    '[EDD Number] - Second Custom Field found in the Contact Parms Tab    
                    outstring = outstring.Replace(field.Key, Person.EDDNumber)
                Case 56
                    '[Contact Addressing] - This is an older merge code for the Addressing field.    
                    outstring = outstring.Replace(field.Key, Person.Salutation)
            End Select
        Next

        Return outstring
    End Function

    ''' <summary>
    ''' Project merge for IDs 57 to 88: job, status and date values come from the project, while
    ''' company, address and person values come from the contact passed in.
    ''' </summary>
    Private Function ReplaceMergeField(ByVal text As String, ByVal Person As LinqLayer.Contact, ByVal project As LinqLayer.Project) As String
        Dim outstring As String = text

        For Each field As LinqLayer.MergeField In FieldList
            Select Case field.FieldID
                Case 57
                    '[Job Folder] - Name of Folder for Project    
                    outstring = outstring.Replace(field.Key, project.Description)
                Case 58
                    '[Job PM] - Project Manager Name    
                    outstring = outstring.Replace(field.Key, project.ProjectManagerString)
                Case 59
                    '[Job Location] - Current Project Location    
                    Using cm As New LinqLayer.ProjectAssignmentManager(project.ProjectID)
                        For Each asm As LinqLayer.ProjectAssignment In cm
                            If asm.StatusID = project.CurrentStatusID Then
                                Using lm As New LinqLayer.LocationManager()
                                    For Each loc As LinqLayer.Location In lm
                                        If loc.LocationID = asm.LocationID Then
                                            outstring = outstring.Replace(field.Key, loc.Description)
                                            Exit For
                                        End If
                                    Next
                                End Using
                                Exit For
                            End If
                        Next
                    End Using
                Case 60
                    '[Job Status] - Current Project Status    
                    outstring = outstring.Replace(field.Key, project.StatusDescription)
                Case 61
                    '[Job Assignee] - Current Project Assignee(s)    
                    Using cm As New LinqLayer.ProjectAssignmentManager(project.ProjectID)
                        For Each asm As LinqLayer.ProjectAssignment In cm
                            If asm.StatusID = project.CurrentStatusID Then
                                Using emp As New LinqLayer.EmployeeManager(asm.EmployeeID)
                                    For Each em As LinqLayer.Employee In emp
                                        outstring = outstring.Replace(field.Key, em.FullName)
                                        Exit For
                                    Next
                                End Using
                                Exit For
                            End If
                        Next
                    End Using
                ' IDs 62 through 73 all read the contact rather than the project, so they match
                ' the contact merge for the same person.
                Case 62
                    '[Job Company] - Company Name for Project    
                    outstring = outstring.Replace(field.Key, Person.CompanyName)
                Case 63
                    '[Job Addr 1] - Address Line 1 for Company of Project    
                    outstring = outstring.Replace(field.Key, Person.AddressLine1)
                Case 64
                    '[Job Addr 2] - Address Line 2 for Company of Project    
                    outstring = outstring.Replace(field.Key, Person.AddressLine2)
                Case 65
                    '[Job City] - City for Company of Project    
                    outstring = outstring.Replace(field.Key, Person.City)
                Case 66
                    '[Job Zip] - Zip Code for Company of Project    
                    outstring = outstring.Replace(field.Key, Person.ZipCode)
                Case 67
                    '[Job Addressing] - First Name and Last Name of Person Tied to Project    
                    outstring = outstring.Replace(field.Key, Person.Salutation)
                ' Trim drops the joining space when either name is empty, so a contact with only a
                ' first name gives just that name.
                Case 68
                    '[Job Person] - Full Name of the Person Tied to Project    
                    outstring = outstring.Replace(field.Key, Trim(Person.FirstName & " " & Person.LastName))
                Case 69
                    '[Job State] - State for Company of Project    
                    outstring = outstring.Replace(field.Key, Person.StateName)
                Case 70
                    '[Job Alt ID] - Alternate ID for Project    
                    outstring = outstring.Replace(field.Key, Person.AccountNumber)
                Case 71
                    '[Job URL] - Web Address of Company Tied to Project    
                    Dim nameParts As String = Person.EmailAddress
                    ' Splits the stored value on "#", lowercases the second piece and strips
                    ' "mailto:", so "Send#MAILTO:Target#" gives "target". Without a "#" the key
                    ' stays.
                    If nameParts.Split("#"c).Count > 1 Then outstring = outstring.Replace(field.Key, Person.EmailAddress.Split("#"c)(1).ToLower.Replace("mailto:", ""))
                Case 72
                    '[Job FEIN] - FEIN of Company Assigned to Project    
                    outstring = outstring.Replace(field.Key, Person.FEIN)
                ' Same currency format and culture-dependent separators as ID 47.
                Case 73
                    '[Job Tax Fee] - Default Tax Fee of Company Assigned to Project    
                    outstring = outstring.Replace(field.Key, Person.TaxPrepFee.ToString("$#,##0.00"))
                Case 74
                    '[Job Year] - Year of Current Project    
                    outstring = outstring.Replace(field.Key, project.Year)
                Case 75
                    '[JobDueDate] - Due Date of Project    
                    outstring = outstring.Replace(field.Key, project.DueDate.ToShortDateString)
                Case 76
                    '[JobExtDueDat1] - First Extension Due Date of Project    
                    outstring = outstring.Replace(field.Key, project.FirstExtentionDueDate.ToShortDateString)
                Case 77
                    '[JobExtDueDat2] - Second Extension Due Date of Project    
                    outstring = outstring.Replace(field.Key, project.SecondExtentionDueDate.ToShortDateString)
                Case 78
                    '[JobEst1DueDat] - Estimate Due Date for Quarter 1    
                    outstring = outstring.Replace(field.Key, project.Estimate1stQuarterDueDate.ToShortDateString)
                Case 79
                    '[JobEst2DueDat] - Estimate Due Date for Quarter 2    
                    outstring = outstring.Replace(field.Key, project.Estimate2ndQuarterDueDueDate.ToShortDateString)
                Case 80
                    '[JobEst3DueDat] - Estimate Due Date for Quarter 3    
                    outstring = outstring.Replace(field.Key, project.Estimate3rdQuarterDueDate.ToShortDateString)
                Case 81
                    '[JobEst4DueDat] - Estimate Due Date for Quarter 4    
                    outstring = outstring.Replace(field.Key, project.Estimate4thQuarterDueDate.ToShortDateString)
                Case 82
                    ' Job RespGreeting - Contact Version of PRINTAS in project detail
                    outstring = outstring.Replace(field.Key, Person.PrintAs)
                ' AddMonths clamps the day at month ends: a due date of March 31 steps back to the
                ' last day of February, so ID 83 still names February. MMMM gives the full month
                ' name in the current culture.
                Case 83
                    ' Job DueMonthM1Name - Name of the Month Prior to Due Date MMMM
                    outstring = outstring.Replace(field.Key, project.DueDate.AddMonths(-1).ToString("MMMM"))
                Case 84
                    ' Job DueMonthName - Name of the Due Month MMMM
                    outstring = outstring.Replace(field.Key, project.DueDate.ToString("MMMM"))
                Case 85
                    ' Job DueMonthP1Name - Name of the Month after Due Date MMMM
                    outstring = outstring.Replace(field.Key, project.DueDate.AddMonths(1).ToString("MMMM"))


                ' Same offsets as IDs 83 to 85 with the year added; a January due date gives
                ' December of the previous year for the prior-month field.
                Case 86
                    ' Job DueMonthYearM1Name - Name of the Month Prior to Due Date MMMM, yyyy
                    outstring = outstring.Replace(field.Key, project.DueDate.AddMonths(-1).ToString("MMMM, yyyy"))
                Case 87
                    ' Job DueMonthYearName - Name of the Due Month MMMM, yyyy
                    outstring = outstring.Replace(field.Key, project.DueDate.ToString("MMMM, yyyy"))
                Case 88
                    ' Job DueMonthYearP1Name - Name of the Month after Due Date MMMM, yyyy
                    outstring = outstring.Replace(field.Key, project.DueDate.AddMonths(1).ToString("MMMM, yyyy"))

            End Select
        Next

        Return outstring
    End Function

    ''' <summary>
    ''' Prefers Letterhead.png in the current directory and falls back to a drawn letterhead. Any
    ''' exception, including one raised while reading the company record in the fallback, returns
    ''' Nothing. The caller owns the returned image, and Image.FromFile keeps the file open until
    ''' the image is disposed.
    ''' </summary>
    Public Shared Function GetLetterheadGraphic() As Image
        Try
            Dim currentFileInfo As New FileInfo(String.Format("{0}\Letterhead.png", My.Computer.FileSystem.CurrentDirectory))
            If currentFileInfo.Exists Then
                Dim img As Image = Image.FromFile(currentFileInfo.FullName)
                Return img
            Else
                Return FormLetterTemplate2.CreateLetterheadFromText
            End If
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Walks the contact names for ContactID and, for each, loads the assigned employee. No
    ''' employee gives the default signature; otherwise the last employee's FormLetterSignature is
    ''' taken. Later contact names overwrite earlier results, and an employee with no signature
    ''' image, or no contact name at all, ends in the default below.
    ''' </summary>
    Public Shared Function GetStaffSignatureGraphic(ContactID As Integer) As Image
        Dim sigImage As Image = Nothing
        Using cn As New LinqLayer.ContactNameManager(ContactID)
            For Each contactName As LinqLayer.ContactName In cn
                Using assignedList As New LinqLayer.EmployeeManager(contactName.AssignedEmpID)
                    If assignedList.Count = 0 Then
                        sigImage = FormLetterTemplate2.GetDefaultSignature
                    Else
                        For Each emp As LinqLayer.Employee In assignedList
                            sigImage = emp.FormLetterSignature
                        Next
                    End If
                End Using
            Next
        End Using
        If sigImage Is Nothing Then sigImage = FormLetterTemplate2.GetDefaultSignature
        Return sigImage
    End Function
    ''' <summary>
    ''' Same walk as GetStaffSignatureGraphic but for signature text, with "Sincerely, " used when
    ''' no employee is assigned or the result is still Nothing. Only Nothing triggers the final
    ''' fallback, so SignatureText set to any other value is returned as it is.
    ''' </summary>
    Public Shared Function GetStaffSignature(ContactID As Integer) As String
        Dim sigText As String = Nothing
        Using cn As New LinqLayer.ContactNameManager(ContactID)
            For Each contactName As LinqLayer.ContactName In cn
                Using assignedList As New LinqLayer.EmployeeManager(contactName.AssignedEmpID)
                    If assignedList.Count = 0 Then
                        sigText = "Sincerely, "
                    Else
                        For Each emp As LinqLayer.Employee In assignedList
                            sigText = emp.SignatureText
                        Next
                    End If
                End Using
            Next
        End Using
        If sigText Is Nothing Then sigText = "Sincerely, "
        Return sigText
    End Function


    ''' <summary>
    ''' Uses Images\DefaultSig.png under the current directory when present. Otherwise it draws a
    ''' three-line signature: company name; street address, with the second address line added after
    ''' a comma when not empty; and the first voice phone.
    ''' </summary>
    Private Shared Function GetDefaultSignature() As Image
        Dim currentFileInfo As New FileInfo(String.Format("{0}\Images\DefaultSig.png", My.Computer.FileSystem.CurrentDirectory))
        If currentFileInfo.Exists Then
            Return Image.FromFile(currentFileInfo.FullName)
        Else
            Dim Line1 As String, line2 As String, line3 As String
            Using myCom As New LinqLayer.MyCompany
                Line1 = myCom.MyCompany1.CompanyName
                line2 = myCom.MyCompany1.AddressLine1
                If myCom.MyCompany1.AddressLine2 <> "" Then
                    line2 += ", " & myCom.MyCompany1.AddressLine2
                End If
                line3 = myCom.MyCompany1.VoicePhone1
            End Using
            Return CreateSignature(Line1, line2, line3)
        End If
    End Function
    ''' <summary>
    ''' Builds a SQL Server connection string from values under a per-user registry key, in the
    ''' order data source, catalog, then user ID and password, each read with a default when
    ''' missing. With no Instance value and a server named "S", the data source part is "Data
    ''' Source=S;".
    ''' </summary>
    Public Shared Function GetSQLConnectionString() As String
        Dim DBase As String
        Dim DBaseServer As String
        Dim settings As Microsoft.Win32.RegistryKey

        'Open settings registry key
        settings = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Dormetro\SecAttr")

        ' A missing Instance reads as empty through the default and selects the plain server form;
        ' any other value produces "server\instance".
        If settings.GetValue("Instance", "") = "" Then
            DBaseServer = String.Format("Data Source={0};", settings.GetValue("SQLServer", "LocalHost"))
        Else
            DBaseServer = String.Format("Data Source={0}\{1};", settings.GetValue("SQLServer", "LocalHost"), settings.GetValue("Instance", "DormetroSystems"))
        End If
        DBase = String.Format("Initial Catalog={0};", settings.GetValue("Database", "OfficeToolsPro"))
        Dim SecurityString As String = String.Format("User ID={0};Password={1};", settings.GetValue("SQLUser", ""), settings.GetValue("SQLPass", ""))
        settings.Close()

        Return String.Format("{0}{1}{2}", DBaseServer, DBase, SecurityString)
    End Function

    ''' <summary>
    ''' Draws a 640 by 92 bitmap with the company name in bold 16-point Arial and two 12-point lines
    ''' below it. The second line is the street address, with the second address line added after a
    ''' comma when it is not blank; the third is "City, State Zip". Each line is centered
    ''' horizontally by its measured width, and the caller owns and must dispose the returned image.
    ''' </summary>
    Public Shared Function CreateLetterheadFromText() As Image

        Dim Line1 As String, line2 As String, line3 As String
        Using myCom As New LinqLayer.MyCompany
            Line1 = myCom.MyCompany1.CompanyName
            line2 = myCom.MyCompany1.AddressLine1
            If Trim(myCom.MyCompany1.AddressLine2) <> "" Then
                line2 &= ", " & myCom.MyCompany1.AddressLine2
            End If
            line3 = String.Format("{0}, {1} {2}", myCom.MyCompany1.City, myCom.MyCompany1.State, myCom.MyCompany1.Zip)
        End Using

        Dim font1 As New System.Drawing.Font("Arial", 16, FontStyle.Bold)
        Dim font2 As New System.Drawing.Font("Arial", 12)
        Dim strSize2 As SizeF
        Dim strSize3 As SizeF
        Dim bufferSize As New Size(640, 92)
        Dim strLoc2 As Point
        Dim strLoc3 As Point
        Dim strLoc1 As Point
        Dim bmp2 As Image = New Bitmap(bufferSize.Width, bufferSize.Height)
        Dim g2 As Graphics = Graphics.FromImage(bmp2)
        Dim strSize1 As SizeF = g2.MeasureString(Line1, font1)
        strSize2 = g2.MeasureString(line2, font2)
        strSize3 = g2.MeasureString(line3, font2)
        strLoc1 = New Point(CalculateCenterOffset(bufferSize.Width, CInt(strSize1.Width)), 5)
        ' Lines stack by measured height: the first at y 5, the second at the first line's height
        ' plus 10, and the third 3 pixels below the second. With heights of 25 and 19 the lines
        ' land at 5, 35 and 57.
        strLoc2 = New Point(CalculateCenterOffset(bufferSize.Width, CInt(strSize2.Width)), CInt(strSize1.Height + 10))
        strLoc3 = New Point(CalculateCenterOffset(bufferSize.Width, CInt(strSize3.Width)), CInt(strSize1.Height + 10 + strSize2.Height + 3))

        ' The white fill is painted before the text so the PNG gets an opaque background, since a
        ' new Bitmap starts out transparent.
        g2.FillRectangle(Brushes.White, 0, 0, bufferSize.Width, bufferSize.Height)
        g2.DrawString(Line1, font1, Brushes.Black, strLoc1.X, strLoc1.Y)
        g2.DrawString(line2, font2, Brushes.Black, strLoc2.X, strLoc2.Y)
        g2.DrawString(line3, font2, Brushes.Black, strLoc3.X, strLoc3.Y)
        ' The Graphics object and fonts are released here, but the bitmap is returned undisposed
        ' for the caller.
        g2.Dispose()
        font1.Dispose()
        font2.Dispose()
        Return bmp2

    End Function

    'Helper function to center string in PictureBox
    Private Shared Function CalculateCenterOffset(ByVal CanvasWidth As Integer, ByVal ObjectWidth As Integer) As Integer
        ' Left edge that centers an object: half the canvas minus half the object. The division is
        ' floating point and CInt rounds halves to even, so canvas 640 with width 200 gives 220,
        ' and width 203 gives 218.5, rounded to 218.
        Return CInt(CanvasWidth / 2 - (ObjectWidth / 2))
    End Function

    ''' <summary>
    ''' Draws a 284 by 85 white bitmap with the first line in bold italic 14-point Arial and two
    ''' 11-point lines below it. All three are left-aligned at x 5 and stacked with the same spacing
    ''' as the letterhead. The caller owns the returned image.
    ''' </summary>
    Private Shared Function CreateSignature(ByVal Line1 As String, ByVal Line2 As String, ByVal Line3 As String) As Image

        Dim font1 As New System.Drawing.Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        Dim font2 As New System.Drawing.Font("Arial", 11)
        Dim strSize2 As SizeF
        Dim strSize3 As SizeF
        Dim bufferSize As New Size(284, 85)
        Dim strLoc2 As Point
        Dim strLoc3 As Point
        Dim strLoc1 As Point
        Dim bmp2 As Image = New Bitmap(bufferSize.Width, bufferSize.Height)
        Dim g2 As Graphics = Graphics.FromImage(bmp2)
        Dim strSize1 As SizeF = g2.MeasureString(Line1, font1)
        strSize2 = g2.MeasureString(Line2, font2)
        strSize3 = g2.MeasureString(Line3, font2)
        strLoc1 = New Point(5, 5)
        strLoc2 = New Point(5, CInt(strSize1.Height + 10))
        strLoc3 = New Point(5, CInt(strSize1.Height + 10 + strSize2.Height + 3))

        g2.FillRectangle(Brushes.White, 0, 0, bufferSize.Width, bufferSize.Height)
        g2.DrawString(Line1, font1, Brushes.Black, strLoc1.X, strLoc1.Y)
        g2.DrawString(Line2, font2, Brushes.Black, strLoc2.X, strLoc2.Y)
        g2.DrawString(Line3, font2, Brushes.Black, strLoc3.X, strLoc3.Y)
        g2.Dispose()
        font1.Dispose()
        font2.Dispose()
        Return bmp2

    End Function

End Class
