' Formatting and lookup helpers shared across the layer. The rate functions each open their own
' data context and read the first matching row, and FindStaffRate chains them from most specific
' to least specific until one gives a nonzero rate. A group of string helpers split, trim and
' rebuild names, emails and numbers, and the name and email functions reuse ParseString,
' ParseStringReverse and ParseStringMid. CreateEmailLink builds a "text#mailto:address#" value
' that ParseEmail and GetEmail take apart again. InsertInvoiceMergeFields replaces each <<Field>>
' token in a paragraph with text computed from the invoice date.
Partial Module Utility

    Function GetProjectRate(ByVal ProjectID As Integer, ByVal EmployeeID As Integer) As Double
        Dim mdc As New OfficeToolsDataContext(GetSQLConnectionString)
        Dim query = From ps In mdc.tblProjectAssignStaffs _
                    Where ps.fldProjectID = ProjectID _
                        And ps.fldEmployeeID = EmployeeID

        ' The result stays 0 when no assignment row matches, which tells FindStaffRate to try the
        ' next source. The query has no ordering, so if there are duplicate rows, the database
        ' decides which one is read.
        GetProjectRate = 0
        For Each bc In query
            GetProjectRate = nz(bc.fldStaffRate, 0)
            Exit For
        Next
    End Function

    Function GetStaffRate(ByVal WorkCodeID As Integer, ByVal EmployeeID As Integer) As Double
        Dim mdc As New OfficeToolsDataContext(GetSQLConnectionString)
        Dim query = From br In mdc.tblEmployeeBillingRates _
                    Where br.fldBillingRateWorkCodeID = WorkCodeID _
                        And br.fldBillingRateEmployeeID = EmployeeID

        ' As in GetProjectRate, 0 means no billing-rate row was found for this work code and
        ' employee, and only the first row returned is used.
        GetStaffRate = 0
        For Each bc In query
            GetStaffRate = nz(bc.fldStaffRate, 0)
            Exit For
        Next
    End Function

    Function GetEmployeeBurden(ByVal EmployeeID As Integer) As Double
        Dim mdc As New OfficeToolsDataContext(GetSQLConnectionString)
        Dim query = From br In mdc.tblEmployees _
                    Where br.fldEmployeeID = EmployeeID

        ' Gives 0 for an unknown employee. FindStaffRate uses this value as its last fallback.
        GetEmployeeBurden = 0
        Try
            For Each bc In query
                GetEmployeeBurden = nz(bc.fldEmployeeBurden, 0)
                Exit For
            Next
        Catch ex As Exception
            For Each bc In query
                GetEmployeeBurden = nz(bc.fldEmployeeBurden, 0)
                Exit For
            Next
        End Try
    End Function

    Function FindStaffRate(ByVal WorkCodeID As Integer, ByVal EmployeeID As Integer, ByVal ProjectID As Integer) As Double
        Dim dblRate As Double

        ' The first nonzero source wins. For example, 0 from the work-code rate, 0 from the
        ' project assignment and 85.456 from the staff billing rate returns 85.46 after rounding
        ' to two places.
        dblRate = GetProjectWorkCodeRate(ProjectID, WorkCodeID, EmployeeID)

        If dblRate = 0 Then dblRate = GetProjectRate(ProjectID, EmployeeID)

        If dblRate = 0 Then dblRate = GetStaffRate(WorkCodeID, EmployeeID)

        If dblRate = 0 Then dblRate = GetEmployeeBurden(EmployeeID)

        FindStaffRate = Math.Round(dblRate, 2)
    End Function

    ''' <summary>
    ''' This overload has no project, so it skips both project sources and tries only the staff
    ''' billing rate and then the burden.
    ''' </summary>
    Function FindStaffRate(ByVal WorkCodeID As Integer, ByVal EmployeeID As Integer) As Double
        Dim dblRate As Double

        dblRate = GetStaffRate(WorkCodeID, EmployeeID)

        If dblRate = 0 Then dblRate = GetEmployeeBurden(EmployeeID)

        FindStaffRate = Math.Round(dblRate, 2)
    End Function

    Function FormatPhoneNumber(ByVal value As Object) As String
        Dim strResult As String

        If IsDBNull(value) Then
            strResult = ""
        Else
            strResult = StripNumber(value)
        End If
        ' The formatted result depends only on how many characters are left after StripNumber. A
        ' 7-character result such as 5551234 becomes "555-1234", and any other length is returned
        ' unformatted.
        If Len(strResult) = EMAIL_EVENT Then
            FormatPhoneNumber = CLng(strResult).ToString("(###) ###-####")
        ElseIf Len(strResult) = 7 Then
            FormatPhoneNumber = CLng(strResult).ToString("###-####")
        Else
            FormatPhoneNumber = strResult
        End If
    End Function

    Function FormatZipNumber(ByVal value As Object) As String
        Dim strResult As String

        If IsDBNull(value) Then
            strResult = ""
        Else
            strResult = StripNumber(value)
        End If
        ' Nine characters get the ZIP+4 pattern, e.g. 123456789 becomes "12345-6789". Five-digit
        ' or odd-length values pass through as they are.
        If Len(strResult) = 9 Then
            FormatZipNumber = CLng(strResult).ToString("#####-####")
        Else
            FormatZipNumber = strResult
        End If
    End Function

    Function SetEntityType(ByVal value As Integer) As Integer
        ' Translates one integer code into another. Inputs 7 and 8 both give 8, and any value not
        ' listed leaves the Integer result at its default of 0.
        Select Case value
            Case 1
                SetEntityType = 2
            Case 2
                SetEntityType = 7
            Case 3
                SetEntityType = 1
            Case 4
                SetEntityType = 3
            Case 5
                SetEntityType = 6
            Case 6
                SetEntityType = 15
            Case 7
                SetEntityType = 8
            Case 8
                SetEntityType = 8
            Case 9
                SetEntityType = 0
        End Select
    End Function

    Function CapitalizeValue(ByVal value As String) As String
        ' Only all-uppercase input is changed, so mixed-case text the user typed is left alone.
        ' Apostrophes are removed before title-casing, and then known abbreviations are put back
        ' in capitals, e.g. "SMITH AND JONES LLC" becomes "Smith and Jones LLC". " Iii" must be
        ' replaced before " Ii", or "III" would become "IIi".
        If value = value.ToUpper Then
            CapitalizeValue = Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(value.Replace("'", "").ToLower()).Replace(" Llc", " LLC").Replace(" Iii", " III").Replace(" Ii", " II").Replace(" Llp", " LLP").Replace(" Cpa", " CPA").Replace(" Cpe", " CPE").Replace(" Pllc", " PLLC").Replace(" Mba", " MBA").Replace(" Phd", " PhD").Replace(" Cfp", " CFP").Replace(" Lp", " LP").Replace(" Ltc", " LTC").Replace(" Csa", " CSA").Replace(" And ", " and ")
        Else
            CapitalizeValue = value
        End If
    End Function

    Function ParseString(ByVal value As String, ByVal delimeter As String, ByVal count As Integer) As String
        ' count starts at 1 from the left, so "a, b, c" with "," and 2 gives "b". An index out of
        ' range or a Nothing value falls into the Catch and gives an empty string.
        Try
            ParseString = value.Split(delimeter)(count - 1).Trim()
        Catch ex As Exception
            ParseString = ""
        End Try
    End Function

    Function ParseStringReverse(ByVal value As String, ByVal delimeter As String, ByVal count As Integer) As String
        Dim mySplit As Integer
        Try
            ' count is taken from the end, so 1 is the last piece. For "Smith, John" with "," this
            ' returns "John".
            mySplit = value.Split(delimeter).Count
            ParseStringReverse = value.Split(delimeter)(mySplit - count).Trim()
        Catch ex As Exception
            ParseStringReverse = ""
        End Try
    End Function

    Function ParseStringMid(ByVal value As String, ByVal Delimeter1 As String, ByVal Delimeter2 As String) As String
        Dim varIndexStart As Integer
        Dim varIndexEnd As Integer

        varIndexStart = InStr(1, value, Delimeter1)
        varIndexEnd = InStr(varIndexStart + 1, value, Delimeter2)
        ParseStringMid = Mid(value, varIndexStart + Len(Delimeter1), varIndexEnd - varIndexStart - Len(Delimeter1)).Trim
    End Function

    Function FormatProperName(ByVal LastName As String, ByVal FirstName As String)
        Dim varLastName As String = LastName.Trim
        Dim varFirstName As String = FirstName.Trim

        ' If either part is blank, the two are joined with no comma, so the result is just the
        ' part that is present.
        If varFirstName = "" Or varLastName = "" Then
            FormatProperName = varLastName & varFirstName
        Else
            FormatProperName = varLastName & ", " & varFirstName
        End If
    End Function

    Function GetFirstName(ByVal strName As String) As String
        ' "Last, First" input takes the piece after the final comma. Otherwise the first
        ' space-separated word is used, so "John Smith" gives "John".
        If InStr(strName, ",") Then
            GetFirstName = ParseStringReverse(strName, ",", 1).ToString.Trim
        Else
            GetFirstName = ParseString(strName, " ", 1).ToString.Trim
        End If
    End Function

    Function GetLastName(ByVal strName As String) As String
        ' This mirrors GetFirstName: the text before the comma, or else the last space-separated
        ' word, so both "Smith, John" and "John Smith" give "Smith".
        If InStr(strName, ",") Then
            GetLastName = ParseString(strName, ",", 1).ToString.Trim
        Else
            GetLastName = ParseStringReverse(strName, " ", 1).ToString.Trim
        End If
    End Function

    Function FixFYE(ByVal varMonth) As Date
        Dim varDay As String

        ' Input that is not a date is treated as a month number. A month-end day and the current
        ' year are added, and the string is converted to Date on return. An unrecognised month
        ' falls back to December 31 of the current year.
        If IsDate(varMonth) = False Then
            Select Case varMonth
                Case 1, 3, 5, 7, 8, EMAIL_EVENT, 12
                    varDay = "/31/"
                Case 4, 6, 9, CASE_EVENT
                    varDay = "/30/"
                Case 2
                    varDay = "/28/"
                Case Else
                    varDay = ""
            End Select
            If varDay <> "" Then
                FixFYE = varMonth & varDay & Year(Now)
            Else
                FixFYE = "12/31/" & Year(Now)
            End If
        Else
            FixFYE = varMonth
        End If
    End Function

    Function CreateEmailLink(ByVal varEmail) As String
        If nz(varEmail, "") > "" Then
            ' Builds the "display#mailto:address#" form that ParseEmail and GetEmail take apart
            ' again.
            CreateEmailLink = varEmail & "#mailto:" & varEmail & "#"
        Else
            CreateEmailLink = ""
        End If
    End Function

    Function DBA(ByVal Name As String, ByVal varDBA As Object) As String
        ' The varDBA value replaces Name only when it is not empty.
        If nz(varDBA, "") = "" Then
            DBA = Name
        Else
            DBA = varDBA
        End If
    End Function

    Function ParseEmail(ByVal EmailAddress) As String
        If nz(EmailAddress, "") > "" Then
            ' The match ignores case. Values without the "#mailto:" marker are returned as they
            ' are.
            If InStr(EmailAddress, "#mailto:", vbTextCompare) Then
                ParseEmail = ParseStringMid(EmailAddress, "#mailto:", "#")
            Else
                ParseEmail = EmailAddress
            End If
        Else
            ParseEmail = ""
        End If
    End Function

    Function GetEmail(ByVal EmailAddress) As String
        ' This is the same as ParseEmail, except that a value made only of spaces is trimmed first
        ' and so counts as empty.
        If nz(EmailAddress, "").ToString.Trim > "" Then
            If InStr(EmailAddress, "#mailto:", vbTextCompare) Then
                GetEmail = ParseStringMid(EmailAddress, "#mailto:", "#")
            Else
                GetEmail = EmailAddress
            End If
        Else
            GetEmail = ""
        End If
    End Function

    Function LacerteDBA(ByVal DBA, ByVal CompanyName) As String
        ' Blanks the DBA when it only repeats the company name.
        If DBA = CompanyName Then
            LacerteDBA = ""
        Else
            LacerteDBA = DBA
        End If
    End Function

    Function FormatSSN(ByVal SSN) As String
        SSN = StripNumber(SSN)
        ' Only a 9-character value gets the 3-2-4 grouping, e.g. 123456789 becomes "123-45-6789".
        If Len(SSN) = 9 Then
            If nz(SSN, "") > "" Then
                FormatSSN = String.Format("{0}-{1}-{2}", SSN.ToString.Substring(0, 3), SSN.ToString.Substring(3, 2), SSN.ToString.Substring(5))
            Else
                FormatSSN = nz(SSN, "")
            End If
        Else
            FormatSSN = nz(SSN, "")
        End If
    End Function

    Function FormatFEIN(ByVal FEIN) As String
        FEIN = StripNumber(FEIN)
        ' A 9-character value is split 2-7, e.g. 123456789 becomes "12-3456789".
        If Len(FEIN) = 9 Then
            If nz(FEIN, "") > "" Then
                FormatFEIN = String.Format("{0}-{1}", FEIN.ToString.Substring(0, 2), FEIN.ToString.Substring(2))
            Else
                FormatFEIN = nz(FEIN, "")
            End If
        Else
            FormatFEIN = nz(FEIN, "")
        End If
    End Function

    Function StripTilde(ByVal s As String) As String
        Dim Ch As Char
        Dim Result As String = ""
        Dim OurList As String

        OurList = "~"
        ' The whole result is lowercased as well as having each "~" removed.
        For Each Ch In s.ToLower
            If Ch <> OurList Then
                Result = Result & Ch
            End If
        Next
        StripTilde = Result
    End Function

    Function ConvertToRTF(ByVal str As String) As String
        ' A temporary Windows Forms RichTextBox does the conversion. It is disposed in Finally
        ' even when the conversion fails.
        Dim rtb As System.Windows.Forms.RichTextBox = Nothing
        Try
            rtb = New System.Windows.Forms.RichTextBox()
            rtb.Text = str
            ConvertToRTF = rtb.Rtf
        Catch ex As Exception
            ' If the conversion fails, the input is returned unchanged, so callers always get a
            ' string.
            ConvertToRTF = str
        Finally
            If rtb IsNot Nothing Then
                rtb.Dispose()
            End If
        End Try
    End Function

    Function ConvertFromRTF(ByVal str As String) As String
        Dim rtb As System.Windows.Forms.RichTextBox = Nothing
        Try
            rtb = New System.Windows.Forms.RichTextBox
            rtb.Rtf = str
            ConvertFromRTF = rtb.Text
        Catch ex As Exception
            ' Input that is not valid RTF makes the Rtf setter throw, and the original text is
            ' returned instead.
            ConvertFromRTF = str
        Finally
            If rtb IsNot Nothing Then
                rtb.Dispose()
            End If
        End Try
    End Function

    Function InsertInvoiceMergeFields(ByVal strParagraph As String, ByVal dtInvoiceDate As Date) As String
        Dim strText As String
        Dim mStart As Long
        Dim mEnd As Long
        Dim mIT1 As String
        Dim mIT2 As String

        strText = strParagraph
        mStart = InStr(strText, "<<")
        ' mEnd is the position just past ">>". For "<<CurrentYear>>" at position 1, ">>" is at 14,
        ' so mEnd is 16 and the field name length is 16-1-4 = 11.
        mEnd = InStr(strText, ">>") + 2
        Do While mStart > 0 And mEnd > mStart
            mIT1 = Mid(strText, mStart + 2, mEnd - mStart - 4)
            Select Case mIT1
                Case "PeriodMonth", "PreviousMonth"
                    ' "Period" and "Previous" names refer to the month or year before the invoice
                    ' date. For example, a March invoice gives "February".
                    mIT2 = Format(DateAdd(DateInterval.Month, -1, dtInvoiceDate), "MMMM")
                Case "PeriodYear", "PreviousYear"
                    mIT2 = Format(DateAdd(DateInterval.Year, -1, dtInvoiceDate), "yyyy")
                Case "CurrentMonth"
                    mIT2 = Format(dtInvoiceDate, "MMMM")
                Case "CurrentYear"
                    mIT2 = Format(dtInvoiceDate, "yyyy")
                Case "NextMonth"
                    mIT2 = Format(DateAdd(DateInterval.Month, 1, dtInvoiceDate), "MMMM")
                Case "PreviousMonthAndYear"
                    mIT2 = Format(DateAdd(DateInterval.Month, -1, dtInvoiceDate), "MMMM") _
                        & ", " & Format(DateAdd(DateInterval.Month, -1, dtInvoiceDate), "yyyy")
                Case "CurrentMonthAndYear"
                    mIT2 = Format(dtInvoiceDate, "MMMM") _
                        & ", " & Format(dtInvoiceDate, "yyyy")
                Case "NextMonthAndYear"
                    mIT2 = Format(DateAdd(DateInterval.Month, 1, dtInvoiceDate), "MMMM") _
                        & ", " & Format(DateAdd(DateInterval.Month, 1, dtInvoiceDate), "yyyy")
                Case "CurrentWeek"
                    ' DayOfWeek counts Sunday as 0. A Wednesday invoice date therefore moves 6 - 3 + 7
                    ' = 10 days ahead, to the Saturday of the following week.
                    mIT2 = Format(dtInvoiceDate.AddDays(6 - dtInvoiceDate.DayOfWeek + 7), "dddd, MMMM d")
                Case "PreviousWeek"
                    ' This moves to the Saturday of the invoice date's own week. A Wednesday moves
                    ' 6 - 3 = 3 days ahead, and a Saturday stays where it is.
                    mIT2 = Format(dtInvoiceDate.AddDays(6 - dtInvoiceDate.DayOfWeek), "dddd, MMMM d")
                Case Else
                    ' Unknown field names are written back without their brackets, which also
                    ' removes the token so the loop can move on.
                    mIT2 = mIT1.Replace("<<", "")
            End Select
            ' The replacement is spliced in place of the whole <<...>> token. The search then
            ' starts again from the beginning, because replacing the token changes the text's
            ' length.
            strText = Left(strText, mStart - 1) & mIT2 _
                & Right(strText, Len(strText) - mEnd + 1)
            mStart = InStr(strText, "<<")
            mEnd = InStr(strText, ">>") + 2
        Loop
        InsertInvoiceMergeFields = strText
    End Function

End Module
