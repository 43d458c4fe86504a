Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Windows.Forms
Imports System.Globalization
Imports System.Drawing
Imports System.Xml.Linq
Imports System.Data.SqlClient
Imports System.Linq
Imports Microsoft.Win32

Partial Module Utility

#Region "Declarations"
#End Region
#Region "function"

    ''' <summary>
    ''' Removes every character that is not a digit from a string.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <returns>The digits of the value.</returns>
    Public Function StripNumber(ByVal value As String) As String
        Dim ret As String = String.Empty
        Dim ch As Char

        ' Only ASCII digits are kept. Empty input returns "".
        For Each ch In value
            Select Case ch
                Case "0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, "9"c
                    ret &= ch
            End Select
        Next

        Return ret
    End Function

    ''' <summary>
    ''' Removes characters that are not allowed in a path and strips
    ''' leading and trailing periods.
    ''' </summary>
    ''' <param name="strString">The string.</param>
    ''' <returns>The cleaned string.</returns>
    Public Function MakeStringPathFriendly(ByRef strString As String) As String
        Dim i As Integer
        Dim ch As String
        Dim ret As String = ""

        For i = 1 To Len(strString)
            ch = Mid(strString, i, 1)
            Select Case ch
                ' Carriage return and line feed are each dropped as single characters. The
                ' apostrophe is dropped as well.
                Case "\", "/", ":", "*", "?", """", "<", ">", "|", "'", vbCrLf, vbCr, vbLf
                Case Else
                    ret &= ch
            End Select
        Next i

        ret = Trim(ret)

        ' Trailing periods are removed before leading ones. For example, "..a.b.." becomes "a.b".
        ' A string of only periods ends as "", and the loop stops because Right("", 1) is "".
        If Right(ret, 1) = "." Then
            Do
                ret = Left(ret, Len(ret) - 1)
            Loop While Right(ret, 1) = "."
        End If

        If Left(ret, 1) = "." Then
            Do
                ret = Right(ret, Len(ret) - 1)
            Loop While Left(ret, 1) = "."
        End If

        ' Trim runs before and after the periods are stripped, so "name. " ends as "name".
        Return Trim(ret)
    End Function

    ''' <summary>
    ''' checks to see if the work code item is marked as billable.
    ''' </summary>
    ''' <returns>
    ''' true
    ''' or
    ''' false
    ''' </returns>
    Public Function WorkCodeIsBillable(ByVal WCID As Integer) As Boolean
        Dim rslt = (From x In db.valTblWorkCodes _
                    Where x.fldWorkCodeID = WCID Select x.fldChargeClient).FirstOrDefault()

        ' A missing work code or a null charge flag counts as not billable.
        Return nz(rslt, False)
    End Function

    ''' <summary>
    ''' Gets the work code billable rate.
    ''' </summary>
    ''' <param name="WCID">The WCID.</param> 
    Public Function GetWorkCodeBillableRate(ByVal WCID As Integer) As Double
        Dim rslt = (From x In db.valTblWorkCodes _
                    Where x.fldWorkCodeID = WCID _
                    Select x.fldUnitPrice).FirstOrDefault

        ' A missing work code or a null unit price gives a rate of 0.
        Return nz(rslt, 0)
    End Function

    ''' <summary>
    ''' Checks to see if work code is used by any time cards.
    ''' </summary>
    ''' <param name="wcID">The work code ID.</param>
    ''' <returns>True or False.</returns>
    Public Function WorkCodeCanBeDeleted(ByVal wcID As Integer) As Boolean
        Dim rslt As Boolean = False
        ' COUNT always returns one row, so the nz default only guards a null result.
        Dim cnt As Integer = nz(DLookup("COUNT(fldTimeCardID)", "tblTimeCard", "fldTimeCardWorkCodeID = " & wcID), 0)

        If cnt > 0 Then
            rslt = False
        Else
            rslt = True
        End If

        Return rslt
    End Function

    ''' <summary>Gets employee ID from the registry.</summary>
    ''' <remarks>Uses registry key.</remarks>
    ''' <returns>Employee ID</returns>
    Public Function GetEmployeeID() As Integer
        Dim rkSubKey As RegistryKey
        Dim intEmployeeID

        rkSubKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Dormetro\SecAttr")
        ' The key must exist, because OpenSubKey returns Nothing otherwise and the next line
        ' throws. A missing EmployeeID value gives 0.
        intEmployeeID = rkSubKey.GetValue("EmployeeID", 0)
        rkSubKey.Close()
        Return intEmployeeID

    End Function

    ''' <summary>
    ''' Uses a dates month as base, iterates through its extent and
    ''' for each day gets the appropriate pay period ending date. Builds
    ''' a string and then returns it.
    ''' </summary>
    ''' <param name="month">The month.</param>
    Public Function ShowPayPeriodsForMonth(ByVal month As Integer) As String
        Dim ret As String = ""
        ' The year is always the current year. A month outside 1 to 12 makes New Date throw.
        Dim inDate As Date = New Date(Date.Now.Year, month, 1)
        Dim ppDate As Date

        ret = "Pay Period Ending Dates for Month " & inDate.Month & vbCrLf

        For d As Integer = 1 To Date.DaysInMonth(inDate.Year, inDate.Month)
            ' inDate is day 1, so day d is d - 1 days later. February in a leap year gives 29
            ' lines.
            ppDate = inDate.AddDays(d - 1)
            ret = ret & "Day " & d & " : " & GetPayPeriod(ppDate) & vbCrLf
        Next d

        Return ret
    End Function


    Public Function WeekOfYear(ByVal dt As Date) As Integer

        Try

            ' Weeks start on Monday, and week 1 is the first week with at least four days in the
            ' new year. Early January days can therefore fall in week 52 or 53. Any exception
            ' returns 0.
            Return CultureInfo.CurrentUICulture.Calendar.GetWeekOfYear(dt, CalendarWeekRule.FirstFourDayWeek, DayOfWeek.Monday)

        Catch ex As Exception

            Return 0

        End Try
    End Function

    ''' <summary>
    ''' Reads a time typed as text ("9:30", "9:30 PM", "930", "9") into Result (on today's date).
    ''' Returns False, leaving Result as it was, when the text is not a time.
    ''' </summary>
    Public Function ValidateTime(ByVal value As String, ByRef Result As Date, ByVal Unused As Object) As Boolean
        Dim text As String = nz(value, "").Trim().ToUpper()
        Dim pm As Boolean = text.EndsWith("P") OrElse text.EndsWith("PM")
        Dim am As Boolean = text.EndsWith("A") OrElse text.EndsWith("AM")
        text = text.TrimEnd("M"c, "A"c, "P"c).Trim()
        Dim h As Integer, m As Integer
        Dim parts() As String = text.Split(":"c, "."c)
        If parts.Length = 1 AndAlso text.Length > 2 Then parts = New String() {text.Substring(0, text.Length - 2), text.Substring(text.Length - 2)}
        If parts.Length > 2 OrElse Not Integer.TryParse(parts(0), h) Then Return False
        If parts.Length = 2 AndAlso Not Integer.TryParse(parts(1), m) Then Return False
        If pm AndAlso h < 12 Then h += 12
        If am AndAlso h = 12 Then h = 0
        If h < 0 OrElse h > 23 OrElse m < 0 OrElse m > 59 Then Return False
        Result = Date.Today.AddHours(h).AddMinutes(m)
        Return True
    End Function

    ''' <summary>
    ''' Takes a string entered in MM/DD/YY, or MM/DD/YYYY format and returns 
    ''' a proper date value.
    ''' </summary>
    ''' <param name="value">The value.</param>
    Public Function TextToDate(ByVal value As String) As Date
        Dim dtStr As String
        Dim dt As Date

        Try
            dtStr = StripNumber(value)
            dt = NullDate
            If dtStr.Length = 6 Or dtStr.Length = 8 Then
                ' Splits the digits as MM/DD/YY. For example, "12-31-24" becomes "123124" and then
                ' "12/31/24", and "12312024" becomes "12/31/2024". DateTime.Parse reads this with
                ' the current culture.
                dtStr = String.Format("{0}/{1}/{2}", dtStr.Substring(0, 2), dtStr.Substring(2, 2), dtStr.Substring(4))
                dt = DateTime.Parse(dtStr).Date
            Else
                ' Any other digit count is parsed as the bare digit string. If that throws, the
                ' catch returns NullDate.
                dt = DateTime.Parse(dtStr).Date
            End If

            Return dt
        Catch ex As Exception
            Return NullDate
        End Try

    End Function

    ''' <summary>
    ''' General "null" checker method. If value is
    ''' null or DBNull then returns a RetVal value
    ''' instead. RetVal is specified by the user.
    ''' </summary>
    Public Function nz(ByVal value As Object, ByVal retVal As Object) As Object
        ' LINQ results give Nothing for a missing value, and ExecuteScalar gives DBNull, so both
        ' are mapped to retVal.
        If value Is Nothing Then
            Return retVal
        End If
        If value Is DBNull.Value Then
            Return retVal
        End If
        Return value
    End Function

    ''' <summary>
    ''' Constructs and returns the ConnectionString from the
    ''' database connection information stored in the Windows Registry.
    ''' </summary>
    ''' <returns>String containing connection information.</returns>
    Public Function GetSQLConnectionString() As String
        Dim rk As RegistryKey
        Dim serverStr As String
        Dim dbStr As String
        Dim userStr As String

        rk = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Dormetro\SecAttr")
        ' An empty or missing Instance value gives "Data Source=server". Otherwise the result is
        ' "server\instance".
        If rk.GetValue("Instance", "") = "" Then
            serverStr = String.Format("Data Source={0};", rk.GetValue("SQLServer", "LocalHost"))
        Else
            serverStr = String.Format("Data Source={0}\{1};", rk.GetValue("SQLServer", "LocalHost"), rk.GetValue("Instance", "DormetroSystems"))
        End If

        dbStr = String.Format("Initial Catalog={0};", rk.GetValue("Database", "OfficeToolsPro"))
        userStr = String.Format("User ID={0};Password={1};", rk.GetValue("SQLUser", ""), rk.GetValue("SQLPass", ""))
        rk.Close()
        Return String.Format("{0}{1}{2}", serverStr, dbStr, userStr)
    End Function

#Region "domain SQl lookup"

    ''' <summary>
    ''' Emulation of the domain DLookup function. Returns a single value
    ''' using a SQL statement. The DLookup function accepts the name of
    ''' the table you're going to query, the field you want the value
    ''' from, and an optional WHERE clause to narrow down the query.
    ''' </summary>
    ''' <remarks>Same as the original VBA function DLookup.</remarks>
    Public Function DLookup(ByVal field As String, ByVal table As String, Optional ByVal where As String = "") As Object
        Dim sql As String
        Dim cmd As SqlCommand
        Dim ret As Object

        If where <> "" Then
            where = " WHERE " & where
        End If

        ' The field and table are placed into the statement as text, so callers can pass
        ' expressions such as COUNT(...) or ISNULL(...) + ... as the field. The caller builds the
        ' WHERE text with its values already in it.
        sql = "SELECT {0} FROM {1}" & where
        cmd = New SqlCommand(String.Format(sql, field, table), scalarSqlConn)
        ' The shared connection is opened on first use and is not closed here, so later lookups
        ' reuse it.
        If scalarSqlConn.State <> ConnectionState.Open Then scalarSqlConn.Open()
        ' ExecuteScalar returns the first column of the first row. It gives Nothing when no row
        ' matches and DBNull when the column is null, which is why most callers wrap the result in
        ' nz.
        ret = cmd.ExecuteScalar
        cmd.Dispose()
        Return ret

    End Function

#End Region

    ''' <summary>
    ''' Get company contact name by contact ID number.
    ''' </summary>
    ''' <param name="ContactID">int </param>
    Public Function GetCompanyContactName(ByVal ContactID As Integer) As String
        Dim str_contactName As String = ""

        ' ISNULL keeps a contact with only one name part. For example, a null first name and
        ' "Smith" give " Smith", and Trim turns that into "Smith".
        str_contactName = Trim(nz(DLookup("ISNULL(fldFirstName, '') + ' ' + ISNULL(fldLastName, '')", "tblContacts", "fldContactID = " & ContactID), ""))

        Return str_contactName

    End Function

    ''' <summary>
    ''' Get company name by contact ID number.
    ''' </summary>
    ''' <param name="ContactID">int </param>
    Public Function GetCompanyName(ByVal ContactID As Integer) As String
        Dim str_contactName As String = ""

        str_contactName = nz(DLookup("fldCompanyName", "tblContacts", "fldContactID = " & ContactID), "")

        Return str_contactName

    End Function

    ''' <summary>
    ''' Returns the print as value for a contact.
    ''' </summary>
    ''' <param name="ContactID">The contact ID.</param>
    Public Function GetPrintAs(ByVal ContactID As Integer) As String
        Dim rslt As String = ""

        rslt = nz(DLookup("fldPrintAs", "tblContacts", "fldContactID = " & ContactID), "")

        Return rslt
    End Function

    ''' <summary>
    ''' Gets the company type for "my company".
    ''' </summary>
    ''' <returns>
    ''' The id of the company type for "my company"
    ''' </returns>
    Public Function GetCompanyType() As Integer
        Dim [cType] As Integer

        ' With no company row, the result is 0.
        Dim cID = (From c In db.tblMyCompanyInfos _
                  Select c.fldCompanyTypeID).FirstOrDefault

        [cType] = cID

        Return [cType]

    End Function

    ''' <summary>
    ''' Gets the document review contact ID.
    ''' </summary>
    ''' <param name="DocumentID">The document ID.</param>
    Public Function GetDocumentReviewContactID(ByVal DocumentID As Integer) As Integer
        Dim ctID As Integer

        ' No nz is applied here. A missing document converts Nothing to 0, while a null company ID
        ' throws on conversion.
        ctID = DLookup("fldDocumentCompanyID", "tblDocuments", "fldDocumentID = " & DocumentID)

        Return ctID
    End Function

    ''' <summary>
    ''' Gets the ID of the unspecified contact.
    ''' </summary>
    Public Function GetUnspecifiedID() As Integer

        Dim id As Integer = 0
        Using cnmgr As New ContactNameManager(True)

            ' Keeps the ContactID of the last contact whose ContactID differs from its
            ' ParentContactID. If there is none, the result is 0.
            Dim diff = From c In cnmgr _
                              Where c.ContactID <> c.ParentContactID _
                             Select c.ContactID

            For Each c In diff
                id = c
            Next

        End Using

        Return id

    End Function

    ''' <summary>
    ''' Get project description by the project description ID number.
    ''' </summary>
    ''' <param name="DescriptionID">Long</param>
    ''' <returns>String</returns>
    Public Function GetProjectDescriptionByDescID(ByVal DescriptionID As Integer) As String
        Dim rslt As String = ""


        rslt = nz(DLookup("fldProjectDescription", "valtblProjectDescriptions", "fldProjectDescID = " & DescriptionID), "")

        Return rslt

    End Function

    ''' <summary>
    ''' Calculates and returns the display as name for a project. Handles those projects
    ''' with multiple cases too.
    ''' </summary>
    Public Function GetProjectDisplayAs(ByVal ProjectID As Integer) As String
        Dim dispName As String = ""

        Using pm As New ProjectManager(ProjectID)
            If pm.Count > 0 Then
                ' When the manager holds several projects, the last one's DisplayAs wins. No
                ' projects gives "".
                For Each p In pm
                    dispName = p.DisplayAs
                Next
            End If
        End Using

        Return dispName
    End Function

    ''' <summary>
    ''' Get work code description by work code ID numbe.
    ''' </summary>
    ''' <param name="WorkCodeID">Long</param>
    ''' <returns>String</returns>
    Public Function GetWorkCodeDescription(ByVal WorkCodeID As Integer) As String
        Dim rslt As String = ""

        Dim wd = (From x In db.valTblWorkCodes _
                   Where x.fldWorkCodeID = WorkCodeID _
                  Select x.fldWorkCodeDesc)

        ' The last matching description wins. No match or a null description gives "".
        For Each w In wd
            rslt = nz(w, "")
        Next

        Return rslt

    End Function

    Public Function GetWorkCodeLongDescription(ByVal WorkCodeID As Integer) As String
        Dim rslt As String = ""

        rslt = nz(DLookup("fldWorkCodeLongDescription", "valtblWorkCodes", "fldWorkCodeID = " & WorkCodeID), "")

        Return rslt
    End Function

    ''' <summary>
    ''' Gets an employees full name given their id.
    ''' </summary>
    ''' <param name="EmployeeID">The employee ID.</param>
    Public Function GetStaffFullName(ByVal EmployeeID As Integer) As String

        Dim fname As String = ""

        fname = nz(DLookup("FullName", "tblEmployees", "fldEmployeeID = " & EmployeeID), "")

        Return fname

    End Function

    ''' <summary>
    ''' Gets staff initials by employee ID number.
    ''' </summary>
    ''' <param name="EmployeeID">The employee ID.</param>
    Public Function GetStaffInitials(ByVal EmployeeID As Integer) As String

        Dim initials As String = ""

        initials = nz(DLookup("fldInitials", "tblEmployees", "fldEmployeeID = " & EmployeeID), "")

        Return initials

    End Function


    ''' <summary>
    ''' Gets staff first initial, last name by employee ID number.
    ''' </summary>
    ''' <param name="EmployeeID">The employee ID.</param>
    Public Function GetStaffFirstInitialLastName(ByVal EmployeeID As Integer) As String
        Dim initials As String = ""

        initials = nz(DLookup("FirstInitialLastName", "tblEmployees", "fldEmployeeID = " & EmployeeID), "")

        Return initials
    End Function

    ''' <summary>
    ''' Merely returns the DMS path for "Us". This is a more
    ''' "central" point to get hold of this information.
    ''' </summary>
    Public Function GetMainDocManagementFolder() As String
        Dim rslt As String = ""

        rslt = nz(DLookup("fldDocumentManageFoldersPath", "tblMyCompanyInfo", _
                          "fldCompanyID = " & GetEmployeeCompanyID(GetEmployeeID)), "")

        Return rslt
    End Function

    Public Function GetEntryID(ByVal ItemType As olMappingsItemType, ByVal ItemID As Integer) As String

        Dim empID As Integer
        Dim rslt As String = ""

        empID = GetEmployeeID()

        ' Mappings are kept per employee, and the lookup is scoped to the registry employee.
        ' ItemType is matched on its integer value.
        rslt = nz(DLookup("EntryID", "OLMappings", String.Format("EmployeeID = {0} AND ItemType = {1} AND ItemID = {2}", empID, CInt(ItemType), ItemID)), "")

        Return rslt

    End Function

#End Region


End Module
