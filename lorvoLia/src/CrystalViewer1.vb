' Shows a Crystal Reports document filled from a list of form-letter templates. The constructor
' attaches the given report to the viewer. It gives each template a signature image, then copies
' every template into a row of the first table of a new FormLetterData dataset, and finally makes
' that dataset the report's data source. Printing goes through the viewer, once for each requested
' copy.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Public Class CrystalViewer1
    Inherits System.Windows.Forms.Form
    Private formLetterReport As ReportDocument

    Public Structure PageMargins
        Dim top As Integer
        Dim left As Integer
        Dim bottom As Integer
        Dim right As Integer
    End Structure

    Public Enum PageOrientation
        DefaultOrientation = 0
        Portrait = 1
        Landscape = 2
    End Enum

    Public Sub New(ByVal data As ArrayList, ByVal report As ReportDocument)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim formLetterData As New FormLetterData()
        Dim table As DataTable = formLetterData.Tables(0)
        Me.CrystalReportViewer1.ReportSource = report

        ' Check for nothing or default image elements
        For Each ft As FormLetterTemplate In data
            ' A missing signature image and a 1x1 image are handled the same way. Each is replaced
            ' with a white 284x85 bitmap, so every template carries a real image before any rows
            ' are built. Only the Graphics object is disposed; the bitmap stays with the template.
            If ft.SignatureGraphic Is Nothing Then
                Dim m_size As New Size(284, 85)
                Dim m_image As Image = New Bitmap(m_size.Width, m_size.Height)
                Dim m_g As Graphics = Graphics.FromImage(m_image)
                m_g.FillRectangle(Brushes.White, 0, 0, m_size.Width, m_size.Height)
                m_g.Dispose()
                ft.SignatureGraphic = m_image
            ElseIf ft.SignatureGraphic.Size = New Size(1, 1) Then
                Dim m_size As New Size(284, 85)
                Dim m_image As Image = New Bitmap(m_size.Width, m_size.Height)
                Dim m_g As Graphics = Graphics.FromImage(m_image)
                m_g.FillRectangle(Brushes.White, 0, 0, m_size.Width, m_size.Height)
                m_g.Dispose()
                ft.SignatureGraphic = m_image
            End If
        Next

        ' This order matters. Images are fixed before rows are copied, and the data source is set
        ' only after the table holds every row.
        Me.AddArrayListToDS(data, table)
        report.SetDataSource(formLetterData)
    End Sub

#Region "Methods: Print Report"

    Public Sub PrintReport()
        Me.CrystalReportViewer1.PrintReport()
    End Sub

    ''' <summary>
    ''' Each copy is a separate print call on the viewer. A Copies value of 0 or less runs the loop
    ''' zero times and prints nothing.
    ''' </summary>
    Public Sub PrintReport(ByVal Copies As Integer)
        Dim i As Integer
        For i = 1 To Copies
            PrintReport()
        Next i
    End Sub

#End Region

#Region "Ancillary Methods"

    ''' <summary>
    ''' An empty list returns at once and leaves the table empty. Otherwise each template adds
    ''' exactly one row, in list order. Column names must match the FormLetterData table schema.
    ''' </summary>
    Private Sub AddArrayListToDS(ByVal data As ArrayList, ByRef table As DataTable)
        ' If there are no items in the arraylist, ABORT
        If data.Count = 0 Then Exit Sub
        Dim testValue As Object
        testValue = data.Item(0)
        For Each template As FormLetterTemplate In data
            Dim row As DataRow
            row = table.NewRow()
            row.Item("Body") = template.Body
            row.Item("Title") = template.Title
            Dim rtb As New RichTextBox
            ' Setting Rtf throws when the signature is not valid RTF. In that case the catch loads
            ' the text as plain text and stores the box's RTF form, so the Signature column
            ' receives RTF either way.
            Try
                rtb.Rtf = template.Signature
                row.Item("Signature") = template.Signature
            Catch ex As Exception
                ' This seems to prevent the occasional crash from
                ' within CrystalReports when the signature is taken
                ' from the last-inserted form letter
                rtb.Text = template.Signature
                row.Item("Signature") = rtb.Rtf
            Finally
                rtb.Dispose()
            End Try

            row.Item("CompanyName") = template.CompanyName
            row.Item("MyCompanyName") = template.MyCompanyName
            ' The image columns take byte forms of the images, not Image objects.
            row.Item("LetterheadGraphic") = template.LetterheadAsBytes
            row.Item("SignatureGraphic") = template.SignatureGraphicAsBytes
            row.Item("Address1") = template.Address1
            row.Item("Address2") = template.Address2
            row.Item("AddressString") = template.AddressString
            row.Item("City") = template.City
            row.Item("State") = template.State
            row.Item("Zip") = template.Zip
            row.Item("CityStZipString") = template.CityStZipString
            row.Item("MyAddress1") = template.MyAddress1
            row.Item("MyAddress2") = template.MyAddress2
            row.Item("MyAddressString") = template.MyAddressString
            row.Item("MyCity") = template.MyCity
            row.Item("MyState") = template.MyState
            row.Item("MyZip") = template.MyZip
            row.Item("MyCityStZipString") = template.MyCityStZipString

            row.Item("EmployeeName") = template.EmployeeName
            row.Item("DateTimeString") = template.DateTimeString
            row.Item("LabelApptString") = template.LabelApptString
            row.Item("LabelApptDateTimeString") = template.LabelApptDateTimeString
            row.Item("Footer") = template.Footer


            ' A row built by NewRow is not part of the table until it is added here.
            table.Rows.Add(row)
        Next
    End Sub

#End Region
End Class
