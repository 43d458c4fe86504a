' Resolves display text, IDs and settings from the company, contact and lookup tables, works out
' pay-period ending dates, and routes outgoing email by the company's chosen send method. Many
' helpers scope their lookup to the current employee's company by chaining GetEmployeeID into
' GetEmployeeCompanyID. The contact-ID helpers share scalarSqlConn, open it only when it is not
' already open, and leave it open for the next call. GetAltContacts and GetDependants load their
' whole table into a module-level list on first use and filter that list in memory afterwards.
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Media.Imaging
Imports System.Math
Imports System.IO
Imports System.Net.Mail

Partial Module Utility

    Function GetClientServiceName(ByVal ClientService As String) As String
        Dim hold As String
        ' The loop exits after its first pass whatever the key, so only the first row returned by
        ' this unfiltered query supplies the caption. With no rows the body never runs and hold is
        ' returned unassigned (Nothing).
        For Each r In (From x In db.tblMyCompanyInfos Select x.fldUD1Caption, x.fldUD2Caption, x.fldUD3Caption, x.fldUD4Caption, _
                       x.fldUD5Caption, x.fldUD6Caption, x.fldUD7Caption, x.fldUD8Caption, _
                       x.fldUDAccountingCaption, x.fldUDEstimateCaption, x.fldUDMarketingCaption, x.fldUDOrganizerCaption, _
                       x.fldUDPayrollCaption, x.fldUDPersonalCaption, x.fldUDSalesCaption, x.fldUDTaxCaption)
            Select Case ClientService
                Case "AccountingLabel"
                    hold = r.fldUDAccountingCaption
                    Exit For
                Case "MarketingLabel"
                    hold = r.fldUDMarketingCaption
                    Exit For
                Case "EstimateLabel"
                    hold = r.fldUDEstimateCaption
                    Exit For
                Case "OrganizerLabel"
                    hold = r.fldUDOrganizerCaption
                    Exit For
                Case "PayrollLabel"
                    hold = r.fldUDPayrollCaption
                    Exit For
                Case "PersonalLabel"
                    hold = r.fldUDPersonalCaption
                    Exit For
                Case "SalesTaxReturnLabel"
                    hold = r.fldUDSalesCaption
                    Exit For
                Case "TaxLabel"
                    hold = r.fldUDTaxCaption
                    Exit For

                Case "UD1Label"
                    hold = r.fldUD1Caption
                    Exit For
                Case "UD2Label"
                    hold = r.fldUD2Caption
                    Exit For
                Case "UD3Label"
                    hold = r.fldUD3Caption
                    Exit For
                Case "UD4Label"
                    hold = r.fldUD4Caption
                    Exit For
                Case "UD5Label"
                    hold = r.fldUD5Caption
                    Exit For
                Case "UD6Label"
                    hold = r.fldUD6Caption
                    Exit For
                Case "UD7Label"
                    hold = r.fldUD7Caption
                    Exit For
                Case "UD8Label"
                    hold = r.fldUD8Caption
                    Exit For
                ' Any key not listed above yields an empty caption rather than Nothing.
                Case Else
                    hold = ""
            End Select
            Exit For
        Next
        Return hold
    End Function

    Public Function GetCustomFieldName(ByVal CustomFieldNumber As Integer) As String
        Dim CustomName As String = ""
        ' The column name is built from the number, so 3 reads fldCustom3Label from the current
        ' employee's company row.
        CustomName = nz(DLookup(String.Format("fldCustom{0}Label", CustomFieldNumber), "tblMyCompanyInfo", "fldCompanyID = " & GetEmployeeCompanyID(GetEmployeeID())), "")
        Return CustomName
    End Function

    Public Function GetContactTypeDesc(ByVal ContactTypeID As Integer) As String
        Dim ContactType As String = ""
        ContactType = nz(DLookup("fldContactType", "valtblContactTypes", "fldContactTypeID = " & ContactTypeID), "")
        Return ContactType
    End Function

    Public Function GetEntityTypeDesc(ByVal EntityTypeID As Integer) As String
        Dim ET As String = ""
        ET = nz(DLookup("fldEntityType", "valtblEntityTypes", "fldEntityTypeID = " & EntityTypeID), "")
        Return ET
    End Function

    Public Function GetProfessionDesc(ByVal ProfessionID As Integer) As String
        Dim Pro As String = ""
        Pro = nz(DLookup("fldProfession", "valtblProfessions", "fldProfessionID = " & ProfessionID), "")
        Return Pro
    End Function

    Public Function GetProductLineDesc(ByVal ProductLineID As Integer) As String
        Return ""
    End Function

    Public Function GetStateName(ByVal StateID As Integer) As String
        Dim ST As String = ""
        ST = nz(DLookup("[State\Province]", "valtblStates", "StateID = " & StateID), "")
        Return ST
    End Function

    ''' <summary>
    ''' Convenience overload that computes the period for the employee returned by GetEmployeeID.
    ''' </summary>
    Public Function GetPayPeriod(ByVal dt As Date) As Date
        Return GetPayPeriod(dt, GetEmployeeID)
    End Function

    Public Function GetPayPeriod(ByVal dt As Date, ByVal EmployeeID As Integer) As Date
        Dim mc As New MyCompany(GetEmployeeCompanyID(EmployeeID))
        ' Bi-weekly and monthly periods are counted from PayRollEndDate as an anchor, so those two
        ' types cannot be computed without it.
        If mc.MyCompany1.PayRollEndDate = NullDate And (mc.MyCompany1.PayPeriodID = 2 Or mc.MyCompany1.PayPeriodID = 3) Then
            Throw New Exception("Payroll information is missing in Office Tools Professional")
        End If
        Dim eom As Date
        ' The stored weekday is mapped so that 1 becomes 7 and 2 to 7 become 1 to 6, putting it on
        ' the same Monday=1 to Sunday=7 scale as dtwd below. For example, a stored 6 becomes 5,
        ' which is Friday.
        Dim wd As Integer = mc.MyCompany1.PeriodEndingWeekDay
        If wd = 1 Then
            wd = 7
        Else
            wd = wd - 1
        End If
        Dim dtwd As Integer = dt.DayOfWeek
        If dtwd = 0 Then
            dtwd = 7
        End If
        ' eom is the next ending weekday on or after dt. With wd 5, a Wednesday (3) moves forward
        ' 2 days to Friday, and a Saturday (6) moves forward 5+7-6 = 6 days to the following
        ' Friday.
        If dtwd = wd Then
            eom = dt
        ElseIf dtwd > wd Then
            eom = dt.AddDays(wd + 7 - dtwd)
        Else
            eom = dt.AddDays(wd - dtwd)
        End If
        Select Case mc.MyCompany1.PayPeriodID
            Case 1
                'Weekly
                Return eom
            Case 2
                'Bi-Weekly
                Dim weeks As Double
                ' The ending date alternates weeks against the anchor. If eom is 7 days after
                ' PayRollEndDate, weeks is 1 (odd), so the result is 14 days after the anchor. If
                ' eom is 14 days after, weeks is 2 and eom is returned. The test equals 1 only
                ' when the difference is a whole odd number of weeks.
                weeks = eom.Subtract(mc.MyCompany1.PayRollEndDate).TotalDays / 7
                If (Abs(weeks) Mod 2) = 1 Then
                    Return eom.AddDays(7)
                Else
                    Return eom
                End If
            Case 3
                'Monthly
                Dim Months As Integer = (dt.Year - mc.MyCompany1.PayRollEndDate.Year) * 12 + dt.Month - mc.MyCompany1.PayRollEndDate.Month
                ' With an anchor on the 25th and dt three months later, day 10 gives the 25th of
                ' dt's month (Months = 3), while day 28 gives the 25th of the next month (Months +
                ' 1). AddMonths clamps to the month's last day when the anchor day does not exist.
                If mc.MyCompany1.PayRollEndDate.Day >= dt.Day Then
                    Return mc.MyCompany1.PayRollEndDate.AddMonths(Months)
                Else
                    Return mc.MyCompany1.PayRollEndDate.AddMonths(Months + 1)
                End If
            Case 4
                'Bi-Monthly
                Dim DOM15th As New Date(dt.AddMonths(1).Year, dt.AddMonths(1).Month, mc.MyCompany1.Period1stBegin)
                Dim DOM1st As New Date(dt.Year, dt.Month, mc.MyCompany1.Period1stBegin)
                ' With Period1stBegin 1 and Period2ndBegin 16, day 10 returns dt plus 16-10-1 = 5
                ' days, the 15th. Day 20 returns the day before the 1st of next month, the last
                ' day of this month. Days before Period1stBegin return the day before this month's
                ' Period1stBegin.
                If dt.Day >= mc.MyCompany1.Period1stBegin And dt.Day < mc.MyCompany1.Period2ndBegin Then
                    Return dt.AddDays(mc.MyCompany1.Period2ndBegin - dt.Day - 1)
                ElseIf dt.Day >= mc.MyCompany1.Period1stBegin Then
                    Return DOM15th.AddDays(-1)
                Else
                    Return DOM1st.AddDays(-1)
                End If
            Case Else
                'This shouldn't happen
                Return Date.Now
        End Select

    End Function

    Public Function GetEmployeeCompanyID(ByVal EmployeeID As Integer) As Integer
        Dim CompanyID As Integer = 0
        CompanyID = nz(DLookup("fldCompanyID", "tblEmployees", "fldEmployeeID = " & EmployeeID), 0)
        Return CompanyID
    End Function

    Public Function GetCompanyIDOrSuperUser(ByVal EmployeeID As Integer) As Integer
        ' The second flag is read only when the first is False, so either flag set makes the
        ' result 0 instead of the employee's company ID.
        Dim SuperUser As Boolean = nz(DLookup("fldSuperAdmin", "tblEmployees", "fldEmployeeID = " & EmployeeID), False)
        If SuperUser = False Then
            SuperUser = nz(DLookup("fldSuperUser", "tblEmployees", "fldEmployeeID = " & EmployeeID), False)
        End If

        Dim CompanyID As Integer = 0
        If SuperUser = True Then
            CompanyID = 0
        Else
            CompanyID = nz(DLookup("fldCompanyID", "tblEmployees", "fldEmployeeID = " & EmployeeID), 0)
        End If
        Return CompanyID
    End Function

    Public Function GetAltContacts(ByVal ContactID As Integer) As List(Of AltContact)
        ' The table is loaded once. Later calls filter the cached list, so rows added afterwards
        ' are not seen until _AllAltContacts is set back to Nothing.
        If _AllAltContacts Is Nothing Then
            _AllAltContacts = (From x In db.tblAltContacts Select x).ToList
        End If
        Dim AllAlts As IEnumerable(Of tblAltContact) = From x In AllAltContacts Where x.fldContactID = ContactID
        Dim hold2 As New List(Of AltContact)
        ' Returns a new empty list, never Nothing, when the contact has no alternates. Each match
        ' is wrapped in an AltContact.
        If AllAlts.Count = 0 Then Return hold2
        For Each r In AllAlts
            Dim A As New AltContact(r)
            hold2.Add(A)
        Next
        Return hold2
    End Function

    Public Function GetDependants(ByVal ContactID As Integer) As List(Of ContactDependant)
        ' Same load-once caching as GetAltContacts, using _AllDependents over the family-info
        ' table.
        If _AllDependents Is Nothing Then
            _AllDependents = (From x In db.tblFamilyInfos Select x).ToList
        End If
        Dim AllDeps As IEnumerable(Of tblFamilyInfo) = From x In AllDependents Where x.fldContactID = ContactID
        Dim hold2 As New List(Of ContactDependant)
        If AllDeps.Count = 0 Then Return hold2
        For Each r In AllDeps
            Dim D As New ContactDependant(r)
            hold2.Add(D)
        Next
        Return hold2
    End Function

    Public Function GetBillingContactID(ByVal ContactID As Integer) As Integer
        ' Starting with the input ID means any failure returns the contact itself as its own
        ' billing contact.
        Dim hold As Integer = ContactID
        Try
            If scalarSqlConn.State <> ConnectionState.Open Then scalarSqlConn.Open()
            ' ISNULL makes a contact with no billing contact bill to itself. If no row matches,
            ' ExecuteScalar returns Nothing, which converts to 0.
            Dim sql As String = "SELECT ISNULL(fldBillingContactID, fldContactID) FROM tblContacts WHERE fldContactID = " & ContactID
            Dim cmd As New SqlCommand(sql, scalarSqlConn)
            hold = cmd.ExecuteScalar
        Catch ex As Exception

        End Try
        Return hold
    End Function

    Public Function GetContactID(ByVal CompanyName As String) As String
        Dim ID As Integer = 0
        ' Both sides are lower-cased so the name matches regardless of case. If several contacts
        ' share the name, ExecuteScalar takes the first row's ID.
        Dim sql As String = "SELECT fldContactID FROM tblContacts WHERE LOWER(fldCompanyName) = @CompanyName"
        Dim cmd As New SqlCommand(sql, scalarSqlConn)
        cmd.Parameters.AddWithValue("@CompanyName", CompanyName.ToLower)
        Try
            If scalarSqlConn.State <> ConnectionState.Open Then scalarSqlConn.Open()
            ID = cmd.ExecuteScalar
        Catch ex As Exception

        End Try
        ' An unmatched name falls back to the '(Unspecified)' contact. If that is also missing, 0
        ' is returned, as the string "0".
        If ID = 0 Then
            sql = "SELECT fldContactID FROM tblContacts WHERE fldCompanyName = '(Unspecified)'"
            cmd.CommandText = sql
            Try
                If scalarSqlConn.State <> ConnectionState.Open Then scalarSqlConn.Open()
                ID = cmd.ExecuteScalar
            Catch ex As Exception

            End Try
        End If
        Return ID
    End Function

    Public Function GetBillingGroup(ByVal BillToID As Integer) As List(Of Integer)
        Dim ContactIDs As New List(Of Integer)
        ' Lists contacts billed to BillToID. BillToID itself is included only if its own
        ' fldBillingContactID points to itself.
        Dim Contacts = From x In db.tblContacts Where (x.fldBillingContactID = BillToID)
                Select x.fldContactID
        For Each r In Contacts
            ContactIDs.Add(r)
        Next
        Return ContactIDs
    End Function

    Public Function GetLateFeeIntervalUnits() As Integer
        ' The interval comes from the current employee's company row.
        Dim Units As Integer = DLookup("fldLateChargeIntervalUnits", "tblMyCompanyInfo", "fldCompanyID = " & GetEmployeeCompanyID(GetEmployeeID()))
        Return Units
    End Function

    Public Function GetProjectDescription(ByVal ProjectID As Integer) As String
        Dim D As String = ""
        D = nz(DLookup("ProjectDesc", "tblProjectDescriptions", "fldProjectID = " & ProjectID), "")
        Return D
    End Function

    Public Function GetBitmapImageFromBitmap(ByVal Image As System.Drawing.Bitmap) As BitmapImage
        Try
            Dim hold As New BitmapImage
            Dim mem As New MemoryStream
            ' The bitmap is encoded to PNG in memory, and the stream is rewound so BitmapImage
            ' decodes from its start. Any failure during encoding or decoding returns Nothing.
            Image.Save(mem, ImageFormat.Png)
            mem.Position = 0
            hold.BeginInit()
            hold.StreamSource = mem
            hold.EndInit()
            Return hold
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function SendEmail(ByVal SendTo As String, ByVal Subject As String, ByVal Body As String) As Boolean
        Dim success As Boolean = False
        Dim CoID As Integer = GetEmployeeCompanyID(GetEmployeeID)
        ' A company ID of -1 is treated as company 0 before the settings are loaded.
        If CoID = -1 Then CoID = 0
        Using mc As New MyCompany(CoID)
            ' EmailSendType 1 uses Outlook and 2 uses SMTP. Any other value uses the default
            ' provider. The MyCompany object is disposed by the Using block after sending.
            Select Case mc.MyCompany1.EmailSendType
                Case 1
                    success = SendEmailUsingOutlook(SendTo, Subject, Body)
                Case 2
                    success = SendEmailUsingSMTP(SendTo, Subject, Body)
                Case Else
                    success = SendEmailUsingDefaultProvider(SendTo, Subject, Body)
            End Select
        End Using
        Return success
    End Function

    Public Function SendEmail(ByVal SendTo As String, ByVal BCC As String, ByVal Subject As String, ByVal Body As String) As Boolean
        Dim success As Boolean = False
        Dim CoID As Integer = GetEmployeeCompanyID(GetEmployeeID)
        If CoID = -1 Then CoID = 0
        Using mc As New MyCompany(CoID)
            Select Case mc.MyCompany1.EmailSendType
                Case 1
                    ' Same routing as the three-argument overload, passing BCC through to each
                    ' sender.
                    success = SendEmailUsingOutlook(SendTo, BCC, Subject, Body)
                Case 2
                    success = SendEmailUsingSMTP(SendTo, BCC, Subject, Body)
                Case Else
                    success = SendEmailUsingDefaultProvider(SendTo, BCC, Subject, Body)
            End Select
        End Using
        Return success
    End Function

    Public Function SendEmail(ByVal SendTo As String, ByVal Subject As String, ByVal Body As String, ByVal Attachment As FileInfo) As Boolean
        Dim success As Boolean = False
        Dim CoID As Integer = GetEmployeeCompanyID(GetEmployeeID)
        If CoID = -1 Then CoID = 0
        Using mc As New MyCompany(CoID)
            Select Case mc.MyCompany1.EmailSendType
                Case 1
                    success = SendEmailUsingOutlook(SendTo, Subject, Body, Attachment)
                Case 2
                    success = SendEmailUsingSMTP(SendTo, Subject, Body, Attachment)
                ' Attachments are supported only for Outlook and SMTP. Other send types throw
                ' NotImplementedException, so this overload never returns False for them.
                Case Else
                    success = False
                    Throw New NotImplementedException("Attachments cannot be sent using Default Providers." & vbCrLf & vbCrLf & "Please configure Office Tools to use SMTP or Outlook to send attachments.")
            End Select
        End Using
        Return success
    End Function

End Module
