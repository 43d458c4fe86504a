Imports CrystalDecisions.CrystalReports.Engine

' The form letter reports, each on the FormLetters table of FormLetterData: how one letter, label
' or envelope reads on the page.

''' <summary>The report the viewer form is designed with: each letter's title and body.</summary>
Public Class CrystalReport1
    Inherits ReportClass

    Protected Overrides Function FormatRecord(ByVal row As DataRow) As String
        Return Text(row("Title")) & vbCrLf & vbCrLf & Text(row("Body"))
    End Function
End Class

''' <summary>
''' The standard letter printed with the company letterhead at the top.
''' </summary>
Public Class FormLetterLHSG
    Inherits ReportClass

    Friend Shared Function Recipient(ByVal row As DataRow) As String
        Dim address As String = Text(row("AddressString"))
        Dim cityLine As String = Text(row("CityStZipString"))
        If Not address.EndsWith(cityLine) Then address &= vbCrLf & cityLine
        Return Text(row("CompanyName")) & vbCrLf & address
    End Function

    ''' <summary>The letter below the letterhead; Print Address Section puts the address in the body.</summary>
    Friend Shared Function Letter(ByVal row As DataRow) As String
        Return Text(row("Body")) & vbCrLf & vbCrLf & Text(row("Signature")) & vbCrLf & Text(row("EmployeeName")) &
            If(Text(row("Footer")) = "", "", vbCrLf & vbCrLf & Text(row("Footer")))
    End Function

    Friend Shared Function Letterhead(ByVal row As DataRow) As String
        Dim address As String = Text(row("MyAddressString"))
        Dim cityLine As String = Text(row("MyCityStZipString"))
        If Not address.EndsWith(cityLine) Then address &= vbCrLf & cityLine
        Return Text(row("MyCompanyName")) & vbCrLf & address
    End Function

    Protected Overrides Function FormatRecord(ByVal row As DataRow) As String
        Return Letterhead(row) & vbCrLf & New String("_"c, 40) & vbCrLf & vbCrLf & Letter(row)
    End Function
End Class

''' <summary>The standard letter for paper that already carries the letterhead.</summary>
Public Class FormLetterNoLHSG
    Inherits ReportClass

    Protected Overrides Function FormatRecord(ByVal row As DataRow) As String
        Return vbCrLf & vbCrLf & vbCrLf & FormLetterLHSG.Letter(row)
    End Function
End Class

''' <summary>
''' The letter for a window envelope: the return address, then the recipient's address where the
''' window shows it, then the letter.
''' </summary>
Public Class ApptWindowLetterRpt
    Inherits ReportClass

    Protected Overrides Function FormatRecord(ByVal row As DataRow) As String
        Return FormLetterLHSG.Letterhead(row) & vbCrLf & vbCrLf & "    " & FormLetterLHSG.Recipient(row).Replace(vbCrLf, vbCrLf & "    ") &
            vbCrLf & vbCrLf & vbCrLf & Text(row("LabelApptDateTimeString")).Trim() & vbCrLf & vbCrLf & Text(row("Body")) & vbCrLf & vbCrLf &
            Text(row("Signature")) & vbCrLf & Text(row("EmployeeName"))
    End Function
End Class

''' <summary>Address labels, Avery 5160: 30 to a sheet; an appointment label adds its time.</summary>
Public Class AddrAvery5160
    Inherits ReportClass

    Protected Overrides ReadOnly Property RecordsPerPage As Integer
        Get
            Return 30
        End Get
    End Property

    Protected Overrides Function FormatRecord(ByVal row As DataRow) As String
        Return Label(row)
    End Function

    Friend Shared Function Label(ByVal row As DataRow) As String
        Dim appt As String = Text(row("LabelApptDateTimeString")).Trim()
        Return FormLetterLHSG.Recipient(row) & If(appt = "", "", vbCrLf & appt)
    End Function
End Class

''' <summary>Address labels, Avery 5161: 20 to a sheet.</summary>
Public Class AddrAvery5161
    Inherits ReportClass

    Protected Overrides ReadOnly Property RecordsPerPage As Integer
        Get
            Return 20
        End Get
    End Property

    Protected Overrides Function FormatRecord(ByVal row As DataRow) As String
        Return AddrAvery5160.Label(row)
    End Function
End Class

''' <summary>A No. 10 envelope: the return address top left, the recipient in the middle.</summary>
Public Class no10Envelope
    Inherits ReportClass

    Protected Overrides Function FormatRecord(ByVal row As DataRow) As String
        Dim indent As String = New String(" "c, 40)
        Return FormLetterLHSG.Letterhead(row) & vbCrLf & vbCrLf & vbCrLf & indent & FormLetterLHSG.Recipient(row).Replace(vbCrLf, vbCrLf & indent)
    End Function
End Class
