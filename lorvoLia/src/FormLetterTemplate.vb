' Holds one form letter's text parts, sender and recipient address values and images, and fills
' merge placeholders in the letter text from contact, appointment or project records read through
' the LinqLayer managers. Setting FormLetterType loads the FieldList of placeholders, and each
' ReplaceMergeFieldData overload walks that list through a matching ReplaceMergeField overload,
' rewriting Body, Signature and Title in place. So FormLetterType must be set before any merge
' call. The letterhead is kept as a PNG byte stream and decoded again on each read. Shared helpers
' draw fallback letterhead and signature images from the company record when no image file is
' found in the working directory, and build a SQL connection string from the current user's
' registry settings.
Imports System.IO

Public Class FormLetterTemplate

#Region "Properties"

  Private _title As String
  ''' <summary>
  ''' Backs ContactID and starts at 0 until a caller sets it; no merge method reads it, because they
  ''' all take the contact as an argument.
  ''' </summary>
  Private _ContactID As Integer = 0
  ''' <summary>
  ''' The salutation to display in the letter
  ''' </summary>
  Public Property Title As String
    Get
      Return _title
    End Get
    Set(value As String)
      _title = value
    End Set
  End Property

  Private _body As String
  ''' <summary>
  ''' The body of the letter
  ''' </summary>
  Public Property Body As String
    Get
      Return _body
    End Get
    Set(value As String)
      _body = value
    End Set
  End Property

  Private _signature As String
  ''' <summary>
  ''' The signature of the letter
  ''' </summary>
  Public Property Signature As String
    Get
      Return _signature
    End Get
    Set(value As String)
      _signature = value
    End Set
  End Property

  Private _header As String
  ''' <summary>
  ''' Any additional translation data to add above the letter
  ''' </summary>
  Public Property Header As String
    Get
      Return _header
    End Get
    Set(value As String)
      _header = value
    End Set
  End Property

  Private _footer As String
  ''' <summary>
  ''' Any additional translation data to add below the letter
  ''' </summary>
  Public Property Footer As String
    Get
      Return _footer
    End Get
    Set(value As String)
      _footer = value
    End Set
  End Property

  Private _formlettertype As LinqLayer.FormLetter.Form_Letter_Type
  Public Property FormLetterType As LinqLayer.FormLetter.Form_Letter_Type
    Get
      Return _formlettertype
    End Get
    Set(value As LinqLayer.FormLetter.Form_Letter_Type)
      ' The type is stored first and then FieldList is reloaded for it. Every ReplaceMergeField
      ' overload loops over FieldList, so merging before this setter has run fails on a list that
      ' is still Nothing.
      _formlettertype = value
      Dim lm As New LinqLayer.FormLetterManager(value)
      FieldList = lm.GetFormLetterFields(value)
    End Set
  End Property

  Private _signaturegraphic As Image
  Public Property SignatureGraphic As Image
    Get
      Return _signaturegraphic
    End Get
    Set(value As Image)
      _signaturegraphic = value
    End Set
  End Property

  ''' <summary>
  ''' Holds the letterhead bytes, either an open read stream on Letterhead.png or a MemoryStream of
  ''' PNG data. It stays open because a GDI+ image made by Bitmap.FromStream needs its source stream
  ''' for its whole lifetime.
  ''' </summary>
  Dim LetterheadStream As IO.Stream
  ''' <summary>
  ''' Get/Set the Letterhead Image
  ''' </summary>
  Public Property LetterheadGraphic As Image
    Get
      ' On the first read the stream is created, from the file when it exists or from a generated
      ' image; later reads reuse it.
      If LetterheadStream Is Nothing Then
        'no filestream yet open, so create a new
        'first check if there's a file we can use, otherwise generate from text

        Dim LetterheadFile As New IO.FileInfo(My.Computer.FileSystem.CurrentDirectory & "\Letterhead.png")

        If LetterheadFile.Exists Then
          ' The FileStream is kept in LetterheadStream and not closed, so the file stays open for
          ' reading while this template holds it.
          LetterheadStream = LetterheadFile.OpenRead
          Return Bitmap.FromStream(LetterheadStream)
        Else

          ' The generated image is encoded to PNG in memory and then disposed, so only the encoded
          ' bytes are kept.
          Dim img As Image = CreateLetterheadFromText()
          LetterheadStream = New MemoryStream
          img.Save(LetterheadStream, Imaging.ImageFormat.Png)
          img.Dispose()

          ' Save leaves the position at the end of the data and FromStream reads from the current
          ' position, so the stream is rewound before decoding.
          LetterheadStream.Position = 0
          Return Bitmap.FromStream(LetterheadStream)
        End If
      Else
        ' Every read returns a new Bitmap decoded from the same stream, so each caller owns and
        ' should dispose the image it receives.
        LetterheadStream.Position = 0
        Return Bitmap.FromStream(LetterheadStream)
      End If
    End Get

    Set(value As Image)
      ' The old stream is closed before it is replaced. The new stream holds a PNG copy of value
      ' and keeps no reference to the image itself. Its position is left at the end, and the
      ' getter rewinds it before decoding.
      If LetterheadStream IsNot Nothing Then
        LetterheadStream.Close()
      End If
      LetterheadStream = New MemoryStream
      value.Save(LetterheadStream, Imaging.ImageFormat.Png)
    End Set
  End Property

  Public ReadOnly Property LetterheadAsBytes As Byte()
    Get
      ' Each use of LetterheadGraphic decodes a fresh bitmap, so this check and the Save call in
      ' the Else branch work on two separate decoded images.
      If LetterheadGraphic Is Nothing Then
        'if no letterhead, create a letterhead image from current settings
        Using img As Image = CreateLetterheadFromText()
          Dim ms As MemoryStream = New MemoryStream
          img.Save(ms, Imaging.ImageFormat.Png)
          Return ms.ToArray
        End Using
      Else
        ' Re-encodes the decoded letterhead as PNG and returns the raw bytes, for example for
        ' storage or report embedding.
        Dim ms As MemoryStream = New MemoryStream
        LetterheadGraphic.Save(ms, Imaging.ImageFormat.Png)
        Return ms.ToArray
      End If
    End Get
  End Property

  Public ReadOnly Property SignatureGraphicAsBytes As Byte()
    Get
      ' Returns Nothing, not an empty array, when no signature image has been set.
      If SignatureGraphic Is Nothing Then
        Return Nothing
      Else
        Dim ms As MemoryStream = New MemoryStream
        SignatureGraphic.Save(ms, Imaging.ImageFormat.Png)
        Return ms.ToArray
      End If
    End Get
  End Property

  Private _printonletterhead As Boolean = False
  Public Property PrintOnLetterhead As Boolean
    Get
      Return _printonletterhead
    End Get
    Set(value As Boolean)
      _printonletterhead = value
    End Set
  End Property

  Public Property ContactID As Integer
    Get
      Return _ContactID
    End Get
    Set(value As Integer)
      _ContactID = value
    End Set
  End Property

  Private _PrintAddr2OnSecondLine As Boolean = False
  Public Property PrintAddrLine2OnSecondLine As Boolean
    Get
      Return _PrintAddr2OnSecondLine
    End Get
    Set(value As Boolean)
      _PrintAddr2OnSecondLine = value
    End Set
  End Property

  ''' <summary>
  ''' My Company Name
  ''' </summary>
  Private _MyCompanyName As String
  Public Property MyCompanyName As String
    Get
      Return _MyCompanyName
    End Get
    Set(value As String)
      _MyCompanyName = value
    End Set
  End Property

  Private _MyAddress1 As String
  Public Property MyAddress1 As String
    Get
      Return _MyAddress1
    End Get
    Set(value As String)
      _MyAddress1 = value
    End Set
  End Property

  Private _MyAddress2 As String
  Public Property MyAddress2 As String
    Get
      Return _MyAddress2
    End Get
    Set(value As String)
      _MyAddress2 = value
    End Set
  End Property

  Private _MyCity As String
  Public Property MyCity As String
    Get
      Return _MyCity
    End Get
    Set(value As String)
      _MyCity = value
    End Set
  End Property

  Private _MyState As String
  Public Property MyState As String
    Get
      Return _MyState
    End Get
    Set(value As String)
      _MyState = value
    End Set
  End Property

  Private _MyZip As String
  Public Property MyZip As String
    Get
      Return _MyZip
    End Get
    Set(value As String)
      _MyZip = value
    End Set
  End Property

  Private _CompanyName As String
  Public Property CompanyName As String
    Get
      Return _CompanyName
    End Get
    Set(value As String)
      _CompanyName = value
    End Set
  End Property

  Private _Address1 As String
  Public Property Address1 As String
    Get
      Return _Address1
    End Get
    Set(value As String)
      _Address1 = value
    End Set
  End Property

  Private _Address2 As String
  Public Property Address2 As String
    Get
      Return _Address2
    End Get
    Set(value As String)
      _Address2 = value
    End Set
  End Property

  Private _City As String
  Public Property City As String
    Get
      Return _City
    End Get
    Set(value As String)
      _City = value
    End Set
  End Property

  Private _State As String
  Public Property State As String
    Get
      Return _State
    End Get
    Set(value As String)
      _State = value
    End Set
  End Property

  Private _Zip As String
  Public Property Zip As String
    Get
      Return _Zip
    End Get
    Set(value As String)
      _Zip = value
    End Set
  End Property

  Private _EmployeeName As String
  Public Property EmployeeName As String
    Get
      Return _EmployeeName
    End Get
    Set(value As String)
      _EmployeeName = value
    End Set
  End Property

  'these are calculated from other values in the class
  Public ReadOnly Property MyAddressString As String
    Get
      ' Builds the sender address. In two-line mode Address2 goes on its own line, followed by the
      ' city line when PrintCityStZipInAddress is set. With lines "A" and "B" and both flags on,
      ' the result is "A", newline "B", newline "City, ST Zip".
      Dim str As String = MyAddress1
      If PrintAddrLine2OnSecondLine Then
        If MyAddress2 <> "" Then
          str &= vbNewLine & MyAddress2
        End If
        If PrintCityStZipInAddress Then
          str &= vbNewLine & MyCityStZipString
        End If
      Else
        ' In single-line mode a non-empty second line is joined with a comma, "A, B", and the city
        ' line is never added, whatever PrintCityStZipInAddress says.
        If MyAddress2 <> "" Then
          str &= ", " & MyAddress2
        End If
      End If

      Return str
    End Get
  End Property

  Public ReadOnly Property MyCityStZipString As String
    Get
      ' Formats as "City, State Zip". Blank parts still leave the comma and space, so three empty
      ' values give ", ".
      Return String.Format("{0}, {1} {2}", MyCity, MyState, MyZip)
    End Get
  End Property

  Public ReadOnly Property AddressString As String
    Get
      ' Follows the same rules as MyAddressString, using the recipient fields and CityStZipString.
      Dim str As String = Address1
      If PrintAddrLine2OnSecondLine Then
        If Address2 <> "" Then
          str &= vbNewLine & Address2
        End If
        If PrintCityStZipInAddress Then
          str &= vbNewLine & CityStZipString
        End If
      Else
        If Address2 <> "" Then
          str &= ", " & Address2
        End If
      End If

      Return str
    End Get
  End Property

  Public ReadOnly Property CityStZipString As String
    Get
      Return String.Format("{0}, {1} {2}", City, State, Zip)
    End Get
  End Property

  ''' <summary>
  ''' Only read in two-line mode by MyAddressString and AddressString.
  ''' </summary>
  Public Property PrintCityStZipInAddress As Boolean = False

  Private _DateTimeString As String
  Public Property DateTimeString As String
    Get
      Return _DateTimeString
    End Get
    Set(value As String)
      _DateTimeString = value
    End Set
  End Property
  Private _LabelApptString As String
  Public Property LabelApptString As String
    Get
      Return _LabelApptString
    End Get
    Set(value As String)
      _LabelApptString = value
    End Set
  End Property
  Public ReadOnly Property LabelApptDateTimeString As String
    Get
      ' Joins label and date with a single space. VB's & treats Nothing as an empty string, so a
      ' missing part leaves only the space.
      Return LabelApptString & " " & DateTimeString
    End Get
  End Property
#End Region

#Region "Methods"

  '
  ' Return a Formatted Staff Signature from OTP
  '
  Public Shared Function GetStaffSignatureGraphic(ByVal ContactID As Integer) As Image
    ' Every contact-name row for the contact is visited, and for each one the assigned employee's
    ' signature image is taken. The value from the last row and the last employee processed is the
    ' one returned.
    Using cnm As New LinqLayer.ContactNameManager(ContactID)
      For Each cn In cnm
        Using EmpM As New LinqLayer.EmployeeManager(cn.AssignedEmpID)
          ' When no employee is assigned, the default signature is used for this row, but a later
          ' row with an employee can still overwrite it.
          If EmpM.Count = 0 Then
            'we didn't find an employee for this contact
            'so print the default signature
            GetStaffSignatureGraphic = GetDefaultSignature()
          Else
            ' Each matching employee overwrites the result, so the last one wins. Its
            ' FormLetterSignature may be Nothing, which the check after the loops handles.
            For Each emp In EmpM
              GetStaffSignatureGraphic = emp.FormLetterSignature
            Next
          End If
        End Using
      Next
    End Using
    ' Covers the case of no contact-name rows at all, as well as an employee whose signature image
    ' is Nothing. Either way the default signature from GetDefaultSignature is returned.
    If GetStaffSignatureGraphic Is Nothing Then
      GetStaffSignatureGraphic = GetDefaultSignature()
    End If
  End Function

  Public Shared Function CreateEmptyImage() As Image
    ' Uses the same 284 by 85 size as CreateSignature, so a blank placeholder fills the same area
    ' as a drawn signature.
    Dim imgSize As Size = New Size(284, 85)
    Dim canvas As Image
    Dim g As Graphics

    canvas = New Bitmap(imgSize.Width, imgSize.Height)
    g = Graphics.FromImage(canvas)

    ' A new Bitmap starts transparent, so it is filled white to print as blank paper.
    g.FillRectangle(Brushes.White, 0, 0, imgSize.Width, imgSize.Height)

    Return canvas
  End Function

  '
  ' Return a Formatted Staff Signature from OTP
  '
  Public Shared Function GetStaffSignature(ByVal ContactID As Integer) As String
    ' Text counterpart of GetStaffSignatureGraphic: it walks contact-name rows and employees in
    ' the same way, and the last employee's SignatureText wins.
    Using cnm As New LinqLayer.ContactNameManager(ContactID)
      Dim OTPSig As String
      For Each cn In cnm
        Using EmpM As New LinqLayer.EmployeeManager(cn.AssignedEmpID)
          If EmpM.Count = 0 Then
            OTPSig = ""
          Else
            For Each emp In EmpM
              OTPSig = emp.SignatureText
            Next
          End If
        End Using
      Next
      ' OTPSig is still Nothing when there were no rows or the text was Nothing; it is turned into
      ' "" so callers always get a string.
      If OTPSig Is Nothing Then
        OTPSig = ""
      End If
      Return OTPSig
    End Using
  End Function

  ''' <summary>
  ''' Grumble..  but there are no methods for setting several different sources of information at once and I didn't
  ''' want to add a class just for setting sources
  ''' so we have this BS :(
  ''' </summary>
  ''' <param name="Contact">the contact whose data fills the fields</param>
  Public Sub ReplaceMergeFieldData(ByVal Contact As LinqLayer.Contact)
    ' Fills only contact fields, IDs 10 to 56 and 82, into Body, Signature and Title; Header and
    ' Footer are not touched. Each call overwrites those properties, so the merge runs once over
    ' the original text.
    Body = InsertFieldData(Contact, Body)
    Signature = InsertFieldData(Contact, Signature)
    Title = InsertFieldData(Contact, Title)
  End Sub

  ''' <summary>
  ''' Grumble..  but there are no methods for setting several different sources of information at once and I didn't
  ''' want to add a class just for setting sources
  ''' so we have this BS :(
  ''' </summary>
  ''' <param name="ContactID">the contact whose data fills the fields</param>
  ''' <param name="Appt">the appointment whose data fills the fields</param>
  Public Sub ReplaceMergeFieldData(ByVal ContactID As Integer, ByVal Appt As LinqLayer.Schedule)
    ' Handles only appointment fields, IDs 1 to 9 and 89 to 95, including the salutation field 5.
    ' Contact fields such as First Name (35) are left as placeholders unless the Contact overload
    ' is also called.
    Body = InsertFieldData(ContactID, Appt, Body)
    Signature = InsertFieldData(ContactID, Appt, Signature)
    Title = InsertFieldData(ContactID, Appt, Title)
  End Sub

  ''' <summary>
  ''' Grumble..  but there are no methods for setting several different sources of information at once and I didn't
  ''' want to add a class just for setting sources
  ''' so we have this BS :(
  ''' </summary>
  ''' <param name="ContactID">the contact whose data fills the fields</param>
  ''' <param name="Project">the project whose data fills the fields</param>
  Public Sub ReplaceMergeFieldData(ByVal ContactID As Integer, ByVal Project As LinqLayer.Project)
    ' Handles only project fields, IDs 57 to 88 and 96, plus PrintAs (82). Contact-only IDs stay
    ' in the text for another overload to fill.
    Body = InsertFieldData(ContactID, Project, Body)
    Signature = InsertFieldData(ContactID, Project, Signature)
    Title = InsertFieldData(ContactID, Project, Title)
  End Sub

  ''' <summary>
  ''' Loads the contact by ID and merges against it. If several rows come back, each run starts
  ''' again from currentField, so the last contact wins. If none come back, the result is an empty
  ''' string, not the original text.
  ''' </summary>
  Private Function InsertFieldData(ByVal ContactID As Integer, ByVal Appt As LinqLayer.Schedule, ByVal currentField As String) As String
    Dim newstring As String = ""
    Using cm As New LinqLayer.ContactManager(ContactID, LinqLayer.ContactManager.ID_Type.ContactID, -1)
      For Each Contact In cm
        newstring = ReplaceMergeField(currentField, Contact, Appt)
      Next
    End Using
    Return newstring
  End Function

  Private Function InsertFieldData(ByVal Contact As LinqLayer.Contact, ByVal currentField As String) As String
    Dim newstring As String = ""
    ' With the contact already in hand no lookup is needed, and the text is merged directly.
    newstring = ReplaceMergeField(currentField, Contact)
    Return newstring
  End Function

  Private Function InsertFieldData(ByVal ContactID As Integer, ByVal Project As LinqLayer.Project, ByVal currentField As String) As String
    Dim newstring As String = ""
    Using cm As New LinqLayer.ContactManager(ContactID, LinqLayer.ContactManager.ID_Type.ContactID, -1)
      For Each Contact In cm
        newstring = ReplaceMergeField(currentField, Contact, Project)
      Next
    End Using
    Return newstring
  End Function

  ''' <summary>
  ''' Set only by the FormLetterType setter. Each entry's FieldID picks the data source in the
  ''' Select Case blocks, and its Key is the literal placeholder text searched for in the letter.
  ''' </summary>
  Private FieldList As List(Of LinqLayer.MergeField)

  ''' <summary>
  ''' Takes the field text put NEW VALUES for the fields in the template
  ''' </summary>
  ''' <param name="text">a string of template text</param>
  ''' <param name="Person">the client to use for specific data</param>
  ''' <param name="Appt">the appointment to use for specific data</param>
  ''' <returns>the text with new data in place of the fields</returns>
  Private Function ReplaceMergeField(ByVal text As String, ByVal Person As LinqLayer.Contact, ByVal Appt As LinqLayer.Schedule) As String
    ' The pattern shared by all three overloads: for each field of the current type, when its Key
    ' occurs in the text, every occurrence is replaced with the value. Fields run in FieldList
    ' order, and inserted values become part of the text that later fields search, so an inserted
    ' value that contains another field's Key gets replaced in turn. IDs not listed in a given
    ' overload are left untouched.
    Dim newtext As String = text
    For Each field In FieldList
      Select Case field.FieldID
        Case 1 'Event Date
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Appt.ScheduleDate.ToShortDateString)
          End If
        Case 2 'Event Time
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Appt.ScheduleBegin.ToShortTimeString)
          End If
        Case 3 'Event Duration
          If newtext.Contains(field.Key) Then
            ' The span's Hours and Minutes components are used, so whole days are dropped. A begin
            ' of 9:00 and an end of 10:30 give "1 Hours, 30 Minutes", and a span of 25 hours shows
            ' as "1 Hours, 0 Minutes".
            Dim diff As TimeSpan = Appt.ScheduleEnd.Subtract(Appt.ScheduleBegin)
            newtext = newtext.Replace(field.Key, String.Format("{0} Hours, {1} Minutes", diff.Hours, diff.Minutes))
          End If
        Case 4 'Event Comments
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Appt.Notes)
          End If
        Case 5  'Contact Name
          If newtext.Contains(field.Key) Then
            ' Uses the first value that is not blank in this order: Salutation, PrintAs,
            ' FirstName, LastName, CompanyName. Blank means empty after Trim, but the chosen value
            ' is inserted untrimmed.
            Dim Salutation As String = ""
            Salutation = Person.Salutation
            If Trim(Salutation) = "" Then
              Salutation = Person.PrintAs
            End If
            If Trim(Salutation) = "" Then
              Salutation = Person.FirstName
            End If
            If Trim(Salutation) = "" Then
              Salutation = Person.LastName
            End If
            If Trim(Salutation) = "" Then
              Salutation = Person.CompanyName
            End If
            newtext = newtext.Replace(field.Key, Salutation)
          End If
        Case 6 'Event Year
          If newtext.Contains(field.Key) Then
            ' Year is an Integer and becomes its decimal text through implicit conversion, for
            ' example "2030".
            newtext = newtext.Replace(field.Key, Appt.ScheduleBegin.Year)
          End If
        Case 7 'Event Key
        Case 8 'Event AssignedEmp
          If newtext.Contains(field.Key) Then
            ' Only the first employee returned for the appointment's EmployeeID is used. With no
            ' employee, the placeholder stays in the text.
            Using EmpM As New LinqLayer.EmployeeManager(Appt.EmployeeID)
              For Each e In EmpM
                newtext = newtext.Replace(field.Key, e.FullName)
                Exit For
              Next
            End Using
          End If
        Case 9 'Event Date Long
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Appt.ScheduleBegin.ToLongDateString)
          End If
        Case 89 ' EventType
          If newtext.Contains(field.Key) Then
            ' Scans all event types for the appointment's ScheduleTypeID and stops at the first
            ' match. If none matches, the placeholder stays in the text.
            Using EventTM As New LinqLayer.EventTypeManager
              For Each e In EventTM
                If e.EventTypeID = Appt.ScheduleTypeID Then
                  newtext = newtext.Replace(field.Key, e.Description)
                  Exit For
                End If
              Next
            End Using
          End If
        Case 90 ' Custom 1
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.Custom1)
          End If
        Case 91 ' Custom 2
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.Custom2)
          End If
        Case 92 ' Custom 3
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.Custom3)
          End If
        Case 93 ' Custom 4
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.Custom4)
          End If
        Case 94 ' Custom 5
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.Custom5)
          End If
        Case 95 ' PrintAs
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.PrintAs)
          End If
        Case Else
      End Select
    Next

    Return newtext
  End Function

  ''' <summary>
  ''' Contact-only merge, covering IDs 10 to 56 and 82. Dates use ToShortDateString, so their format
  ''' follows the current culture.
  ''' </summary>
  Private Function ReplaceMergeField(ByVal text As String, ByVal Person As LinqLayer.Contact) As String
    Dim newtext As String = text
    For Each field In FieldList
      Select Case field.FieldID

        Case 10 ' Cell Phone
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.ExtraPhone2)
          End If
        Case 12 ' Cell Phone Description
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.ExtraPhone2Desc)
          End If
        Case 13 ' Pager
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.Pager)
          End If
        Case 14 ' Customer Service Phone
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.CustServPhone)
          End If
        Case 15 ' Technical Support Phone
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.TechSupportPhone)
          End If
        Case 16 ' Social Security Number
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.SocialSecurityNum)
          End If
        Case 17 ' Federal Employer ID Number
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.FEIN)
          End If
        Case 18 ' Customer Number
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.CustomerNumber)
          End If
        Case 19 ' Account Number
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.AccountNumber)
          End If
        Case 20 ' Address Line 1
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.AddressLine1)
          End If
        Case 21 ' Address Line 2
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.AddressLine2)
          End If
        Case 22 ' City
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.City)
          End If
        Case 23 ' State
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.StateName)
          End If
        Case 24 ' Zip Code
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.ZipCode)
          End If
        Case 25 ' Email
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.EmailAddress)
          End If
        Case 26 ' Web address
          If newtext.Contains(field.Key) Then
            ' WebAddress is split on '#', and the second segment is inserted in lowercase. For
            ' example, "x#Y#" gives "y". With no '#' the placeholder is left unchanged.
            If Person.WebAddress.Split("#"c).Count > 1 Then
              newtext = newtext.Replace(field.Key, Person.WebAddress.Split("#"c)(1).ToLower)
            End If
          End If
        Case 27 ' Staff
          If newtext.Contains(field.Key) Then
            ' A single Replace already removes every occurrence, so only the first employee's name
            ' actually takes effect. When no employee is assigned, the placeholder becomes an
            ' empty string.
            Using EmpM As New LinqLayer.EmployeeManager(Person.AssignedEmpID)
              If EmpM.Count > 0 Then
                For Each e In EmpM
                  newtext = newtext.Replace(field.Key, e.FullName)
                Next
              Else
                newtext = newtext.Replace(field.Key, "")
              End If
            End Using
          End If
        Case 28 ' Fiscal Year End
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.FYEnding.ToShortDateString)
          End If
        Case 29 'EntityType
          If newtext.Contains(field.Key) Then
            Using EM As New LinqLayer.EntityTypeManager
              For Each e In EM
                If e.EntityTypeID = Person.EntityTypeID Then
                  newtext = newtext.Replace(field.Key, e.Description)
                  Exit For
                End If
              Next
            End Using
          End If
        Case 30 'Prof Category
          If newtext.Contains(field.Key) Then
            Using PM As New LinqLayer.ProfessionManager
              Dim Found As Boolean = False
              For Each e In PM
                If e.ProfessionID = Person.ProfessionID Then
                  newtext = newtext.Replace(field.Key, e.Description)
                  Found = True
                  Exit For
                End If
              Next
              ' A profession that is not found clears the placeholder. This differs from
              ' EntityType (29) and Contact Type (31, 33), where an ID that is not found leaves
              ' the placeholder in the text.
              If Not Found Then
                newtext = newtext.Replace(field.Key, "")
              End If
            End Using
          End If
        ' Both field IDs resolve to the contact-type description for the contact's ContactTypeID.
        Case 31, 33 ' Prof Type, Contact Type
          If newtext.Contains(field.Key) Then
            Using ctm As New LinqLayer.ContactTypeManager
              For Each e In ctm
                If e.ContactTypeID = Person.ContactTypeID Then
                  newtext = newtext.Replace(field.Key, e.Description)
                  Exit For
                End If
              Next
            End Using
          End If
        Case 34 ' Company Name
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.CompanyName)
          End If
        Case 35 ' First Name
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.FirstName)
          End If
        Case 36 ' Last Name
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.LastName)
          End If
        Case 37 ' Title
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.Title)
          End If
        Case 38 ' Work Phone
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.WorkPhone)
          End If
        Case 39 ' Fax Phone
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.FaxPhone)
          End If
        Case 40 ' Work Extension
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.WorkExtension)
          End If
        Case 41 ' Home Phone
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.HomePhone)
          End If
        Case 42 ' Mobile Phone
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.MobilePhone)
          End If
        Case 43 ' Extra Phone
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.ExtraPhone1)
          End If
        Case 44 ' Extra Description
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.ExtraPhone1Desc)
          End If
        Case 47 ' Tax Prep Fee
          If newtext.Contains(field.Key) Then
            ' The custom format gives currency with thousands separators and two decimals; 1234.5
            ' becomes "$1,234.50".
            newtext = newtext.Replace(field.Key, Person.TaxPrepFee.ToString("$#,##0.00"))
          End If
        Case 48 'DOI
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.DOI.ToShortDateString)
          End If
        Case 49 'DOB
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.DOB.ToShortDateString)
          End If
        Case 50 'Referred By
          If newtext.Contains(field.Key) Then
            ' Looks up the referring contact's name. As with Staff, the first Replace consumes
            ' every occurrence, and no match gives an empty string.
            Using cnm As New LinqLayer.ContactNameManager(True, Person.ReferredBy, False)
              If cnm.Count > 0 Then
                For Each cn In cnm
                  newtext = newtext.Replace(field.Key, cn.Name)
                Next
              Else
                newtext = newtext.Replace(field.Key, "")
              End If
            End Using
          End If
        Case 51 'Client Since
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.ClientSince.ToShortDateString)
          End If
        Case 52 'Country
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.Country)
          End If
        Case 53 'Int Phone
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.IntPhone)
          End If
        Case 54 'State Board Number
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.StateBoardNumber)
          End If
        Case 55 'EDD Number
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.EDDNumber)
          End If
        Case 56 'Full Name
          If newtext.Contains(field.Key) Then
            ' Uses the first value that is not blank among Salutation, PrintAs, "FirstName
            ' LastName" and CompanyName, all trimmed. With only LastName "Doe" set, the joined "
            ' Doe" trims to "Doe".
            Dim Salutation As String = Trim(Person.Salutation)
            If Salutation = "" Then
              Salutation = Trim(Person.PrintAs)
            End If
            If Salutation = "" Then
              Salutation = Trim(Person.FirstName & " " & Person.LastName)
            End If
            If Salutation = "" Then
              Salutation = Trim(Person.CompanyName)
            End If
            newtext = newtext.Replace(field.Key, Salutation)
          End If
        Case 82 'PrintAs
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.PrintAs)
          End If
        Case Else
      End Select
    Next
    Return newtext
  End Function

  ''' <summary>
  ''' Project merge: IDs 57 to 88 and 96, plus 82. Its client fields (62 to 73) read the same
  ''' contact properties as the contact overload, but under their own IDs.
  ''' </summary>
  Private Function ReplaceMergeField(ByVal text As String, ByVal Person As LinqLayer.Contact, ByVal project As LinqLayer.Project) As String
    Dim newtext As String = text
    For Each field In FieldList
      Select Case field.FieldID
        Case 57 ' Project
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.Description)
          End If
        Case 58 'project assigned to
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.ProjectManagerFullName)
          End If
        Case 59 'project location
          If newtext.Contains(field.Key) Then
            ' The project's current status record supplies the LocationID. The description comes
            ' from the project location list, filtered by that ID.
            Dim Loc = project.GetCurrentStatus()
            If Loc IsNot Nothing Then
              Using EventLocM As New LinqLayer.EventLocationManager(LinqLayer.EventLocation.Location_Type.ProjectLocations)
                For Each cll In (From EL As LinqLayer.EventLocation In EventLocM _
                                Where EL.LocationID = Loc.LocationID)
                  newtext = newtext.Replace(field.Key, cll.LocationDesc)
                Next
                ' After the loop, any remaining placeholder is cleared. So an unmatched LocationID
                ' gives an empty string, while a matched one has already replaced every
                ' occurrence.
                newtext = newtext.Replace(field.Key, "")
              End Using
            Else
              newtext = newtext.Replace(field.Key, "")
            End If
          End If
        Case 60 'Project Status
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.StatusDescription)
          End If
        Case 61 'Project Status Assigned to
          If newtext.Contains(field.Key) Then
            ' The employee comes from the current status assignment, not the project manager (58).
            ' Only the first employee returned is used.
            Dim projstatus As LinqLayer.ProjectAssignment = project.GetCurrentStatus
            If projstatus IsNot Nothing Then
              Using EM As New LinqLayer.EmployeeManager(projstatus.EmployeeID)
                For Each e In EM
                  newtext = newtext.Replace(field.Key, e.FullName)
                  Exit For
                Next
              End Using
            Else
              newtext = newtext.Replace(field.Key, "")
            End If
          End If
        Case 62 'Project Client
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.CompanyName)
          End If
        Case 63 'client add 1
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.AddressLine1)
          End If
        Case 64 'client add 2
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.AddressLine2)
          End If
        Case 65 'client city
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.City)
          End If
        Case 66 'client zip
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.ZipCode)
          End If
        Case 67 'client salutation
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.Salutation)
          End If
        Case 68 'First last
          If newtext.Contains(field.Key) Then
            ' Trim removes the stray space when either name part is blank.
            newtext = newtext.Replace(field.Key, Trim(Person.FirstName & " " & Person.LastName))
          End If
        Case 69 'Client State
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.StateName)
          End If
        Case 70 'Account Mgr
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.AccountManagerName)
          End If
        Case 71 'Client Email
          If newtext.Contains(field.Key) Then
            ' Takes the second '#' segment, lowercases it and strips a "mailto:" prefix. With no
            ' '#' the placeholder is cleared.
            If Person.EmailAddress.Split("#"c).Count > 1 Then
              newtext = newtext.Replace(field.Key, Person.EmailAddress.Split("#"c)(1).ToLower.Replace("mailto:", ""))
            Else
              newtext = newtext.Replace(field.Key, "")
            End If
          End If
        Case 72 'Client Fed tax ID
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.FEIN)
          End If
        Case 73 'Tax Prep Fee
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.TaxPrepFee.ToString("$#,##0.00"))
          End If
        Case 74 'proj year
          If newtext.Contains(field.Key) Then
            ' project.Year is passed straight to Replace, relying on implicit conversion to text.
            newtext = newtext.Replace(field.Key, project.Year)
          End If
        Case 75 'Proj Due
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.DueDate.ToShortDateString)
          End If
        Case 76 '1st extension
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.FirstExtString)
          End If
        Case 77 '2nd extension
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.SecondExtString)
          End If
        Case 78 'Qrtr 1  estimate
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.Estimate1stQuarterString)
          End If
        Case 79 'Qrtr 2 estimate
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.Estimate2ndQuarterString)
          End If
        Case 80 'Qrtr 3 estimate
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.Estimate3rdQuarterString)
          End If
        Case 81 'Qrtr 4 estimate
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.Estimate4thQuarterString)
          End If
        Case 82 'PrintAs
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.PrintAs)
          End If
        Case 83
          If newtext.Contains(field.Key) Then
            ' IDs 83 to 88 give month names around the due date. For a due date in March they
            ' produce "February", "March" and "April", and the "MMMM, yyyy" variants add the year.
            ' AddMonths rolls the year over, so January minus one month gives December of the
            ' prior year.
            newtext = newtext.Replace(field.Key, project.DueDate.AddMonths(-1).ToString("MMMM"))
          End If
        Case 84
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.DueDate.ToString("MMMM"))
          End If
        Case 85
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.DueDate.AddMonths(1).ToString("MMMM"))
          End If
        Case 86
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.DueDate.AddMonths(-1).ToString("MMMM, yyyy"))
          End If
        Case 87
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.DueDate.ToString("MMMM, yyyy"))
          End If
        Case 88
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, project.DueDate.AddMonths(1).ToString("MMMM, yyyy"))
          End If
        Case 96 ' PrintAs
          If newtext.Contains(field.Key) Then
            newtext = newtext.Replace(field.Key, Person.PrintAs)
          End If

        Case Else
      End Select
    Next

    Return newtext
  End Function

#End Region

  ''' <summary>
  ''' Get our company letterhead
  ''' </summary>
  Public Shared Function GetLetterheadGraphic() As Image
    ' Unlike LetterheadGraphic, this shared version uses no cached stream and returns a new image
    ' on each call.
    Try
      Dim LetterheadFile As New IO.FileInfo(String.Format("{0}\Letterhead.png", My.Computer.FileSystem.CurrentDirectory))
      If LetterheadFile.Exists Then
        ' Image.FromFile keeps the file open until the returned image is disposed.
        Dim img As Image = Image.FromFile(LetterheadFile.FullName)
        Return img
      Else
        Return CreateLetterheadFromText()
      End If
    Catch
      ' Any exception, including one raised while generating the image from the company record,
      ' yields Nothing rather than an error.
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' get the current db connection string from the registery
  ''' </summary>
  Public Shared Function GetSQLConnectionString() As String
    Dim SQLServer As String
    Dim instance As String

    ' Reads connection settings from a fixed subkey under HKEY_CURRENT_USER. The subkey must
    ' exist, because OpenSubKey returns Nothing when it is absent.
    Dim key As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Dormetro\SecAttr")
    ' With a blank Instance value, Data Source is the server name alone; otherwise it is
    ' "server\instance". Missing values fall back to the GetValue defaults.
    If key.GetValue("Instance", "") = "" Then
      SQLServer = String.Format("Data Source={0};", key.GetValue("SQLServer", "LocalHost"))
    Else
      SQLServer = String.Format("Data Source={0}\{1};", key.GetValue("SQLServer", "LocalHost"), key.GetValue("Instance", "DormetroSystems"))
    End If
    instance = String.Format("Initial Catalog={0};", key.GetValue("Database", "OfficeToolsPro"))
    Dim password As String = String.Format("User ID={0};Password={1};", key.GetValue("SQLUser", ""), key.GetValue("SQLPass", ""))
    key.Close()
    ' The three parts are concatenated in order. Server "S", instance "I" and database "D" give
    ' "Data Source=S\I;Initial Catalog=D;User ID=...;Password=...;".
    Return String.Format("{0}{1}{2}", SQLServer, instance, password)
  End Function

  Public Shared Function CreateLetterheadFromText() As Image
    Dim Line1, Line2, Line3 As String

    ' Three lines come from the company record: the name, the address lines joined with a comma
    ' when the second line is not blank, and "City, State Zip".
    Using co As New LinqLayer.MyCompany
      Line1 = co.MyCompany1.CompanyName
      Line2 = co.MyCompany1.AddressLine1
      If Trim(co.MyCompany1.AddressLine2) <> "" Then
        Line2 &= ", " & co.MyCompany1.AddressLine2
      End If
      Line3 = String.Format("{0}, {1} {2}", co.MyCompany1.City, co.MyCompany1.State, co.MyCompany1.Zip)
    End Using

    Dim titleFont As New Font("Arial", 16, FontStyle.Bold)
    Dim subFont As New Font("Arial", 12)

    ' The canvas is a fixed 640 by 92; text wider or taller than this is clipped.
    Dim imgSize As Size = New Size(640, 92)
    Dim canvas As Image
    Dim g As Graphics

    canvas = New Bitmap(imgSize.Width, imgSize.Height)
    g = Graphics.FromImage(canvas)

    Dim titleSize As SizeF = g.MeasureString(Line1, titleFont)
    Dim subLine1Size As SizeF = g.MeasureString(Line2, subFont)
    Dim subLine2Size As SizeF = g.MeasureString(Line3, subFont)
    ' Each line is centred on its own width. Vertically, the title sits at 5, the second line at
    ' title height plus 10, and the third 3 pixels below the second. With heights of 25 and 19,
    ' the lines start at 5, 35 and 57.
    Dim titlePoint As New Point(CalculateCenterOffset(imgSize.Width, titleSize.Width), 5)
    Dim subLine1Point As New Point(CalculateCenterOffset(imgSize.Width, subLine1Size.Width), titleSize.Height + 10)
    Dim subLine2Point As New Point(CalculateCenterOffset(imgSize.Width, subLine2Size.Width), titleSize.Height + 10 + subLine1Size.Height + 3)

    ' The bitmap starts transparent, so it is filled white before the text is drawn.
    g.FillRectangle(Brushes.White, 0, 0, imgSize.Width, imgSize.Height)

    g.DrawString(Line1, titleFont, Brushes.Black, titlePoint.X, titlePoint.Y)

    g.DrawString(Line2, subFont, Brushes.Black, subLine1Point.X, subLine1Point.Y)

    g.DrawString(Line3, subFont, Brushes.Black, subLine2Point.X, subLine2Point.Y)
    ' The Graphics object and fonts are released here. The canvas goes to the caller, who owns and
    ' disposes it.
    g.Dispose()
    titleFont.Dispose()
    subFont.Dispose()

    Return canvas

  End Function

  Private Shared Function CalculateCenterOffset(ByVal CanvasWidth As Integer, ByVal ObjectWidth As Integer) As Integer
    ' Integer arguments round the measured widths through implicit conversion. A canvas of 640 and
    ' text of 200 give 220; text wider than the canvas gives a negative offset.
    Return CInt(CanvasWidth / 2 - ObjectWidth / 2)
  End Function
  ''' <summary>
  ''' Draws three left-aligned lines at x 5 on a white 284 by 85 canvas, using the same vertical
  ''' spacing as the letterhead but smaller fonts, with the first line in bold italic.
  ''' </summary>
  Private Shared Function CreateSignature(ByVal Line1 As String, ByVal Line2 As String, ByVal Line3 As String) As Image

    Dim titleFont As New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
    Dim subFont As New Font("Arial", 11)
    Dim imgSize As Size = New Size(284, 85)
    Dim canvas As Image
    Dim g As Graphics

    canvas = New Bitmap(imgSize.Width, imgSize.Height)
    g = Graphics.FromImage(canvas)

    Dim titleSize As SizeF = g.MeasureString(Line1, titleFont)
    Dim subLine1Size As SizeF = g.MeasureString(Line2, subFont)
    Dim subLine2Size As SizeF = g.MeasureString(Line3, subFont)
    Dim titlePoint As New Point(5, 5)
    Dim subLine1Point As New Point(5, titleSize.Height + 10)
    Dim subLine2Point As New Point(5, titleSize.Height + 10 + subLine1Size.Height + 3)
    g.FillRectangle(Brushes.White, 0, 0, imgSize.Width, imgSize.Height)
    g.DrawString(Line1, titleFont, Brushes.Black, titlePoint.X, titlePoint.Y)
    g.DrawString(Line2, subFont, Brushes.Black, subLine1Point.X, subLine1Point.Y)
    g.DrawString(Line3, subFont, Brushes.Black, subLine2Point.X, subLine2Point.Y)
    g.Dispose()
    titleFont.Dispose()
    subFont.Dispose()

    Return canvas

  End Function

  ''' <summary>
  ''' Prefers Images\DefaultSig.png under the working directory, which Image.FromFile keeps open
  ''' while the image lives. Otherwise a signature is drawn from the company record.
  ''' </summary>
  Private Shared Function GetDefaultSignature() As Image
    'look for a signature bmp.  If we find it, open it.
    'otherwise create a new one and use it
    Dim LetterheadFile As New IO.FileInfo(My.Computer.FileSystem.CurrentDirectory & "\Images\DefaultSig.png")
    If LetterheadFile.Exists Then
      Return Image.FromFile(LetterheadFile.FullName)
    Else
      Dim OTPname, OTPaddress, OTPphone As String
      Using myco As New LinqLayer.MyCompany
        OTPname = myco.MyCompany1.CompanyName
        OTPaddress = myco.MyCompany1.AddressLine1
        If myco.MyCompany1.AddressLine2 <> "" Then
          OTPaddress &= ", " & (myco.MyCompany1.AddressLine2)
        End If
        ' The third line is the company's first voice phone; the address line joins the second
        ' address line only when it is not empty.
        OTPphone = myco.MyCompany1.VoicePhone1
      End Using

      Return CreateSignature(OTPname, OTPaddress, OTPphone)
    End If
  End Function
End Class
