Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports OTP
Imports System.Threading

Module Utility
    Private Progress As ProgressForm
    Private ProgressThread As Thread
    Public HomeForm As HomeEditorForm

    ''' <summary>
    ''' Kept as Object and converted with CBool on read. It defaults to True.
    ''' </summary>
    Private _CloseOnEditor As Object = True
    Public Property CloseOnEditorOnly As Boolean
        Get
            Return CBool(_CloseOnEditor)
        End Get
        Set(value As Boolean)
            _CloseOnEditor = value
        End Set
    End Property

#Region "Get Connection String"
    Public Function GetSQLConnectionString() As String
        Dim SQLServerInstance As String
        Dim SQLDatabase As String
        Dim RC As RegistryKey
        Dim strConnect As String

        RC = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Dormetro\SecAttr")
        ' A missing or empty Instance value gives "Data Source=server;". Otherwise it is
        ' "server\instance", e.g. "Data Source=SRV1\SQLEXPRESS;". The registry key must exist, or
        ' RC is Nothing and this line throws.
        If RC.GetValue("Instance", "") = "" Then
            SQLServerInstance = String.Format("Data Source={0};", RC.GetValue("SQLServer", "LocalHost"))
        Else
            SQLServerInstance = String.Format("Data Source={0}\{1};", RC.GetValue("SQLServer", "LocalHost"),
                                RC.GetValue("Instance", "DormetroSystems"))
        End If


        SQLDatabase = String.Format("Initial Catalog={0};", RC.GetValue("Database", "OfficeToolsPro"))

        strConnect = String.Format("User ID={0};Password={1};", RC.GetValue("SQLUser", ""),
                                   RC.GetValue("SQLPass", ""))
        RC.Close()

        ' This gives SQL Server authentication in the form "Data Source=...;Initial
        ' Catalog=...;User ID=...;Password=...;".
        Return String.Format("{0}{1}{2}", SQLServerInstance, SQLDatabase, strConnect)

    End Function
#End Region


    ''' <summary>
    ''' Sends email using outlook window.
    ''' </summary>
    ''' <param name="SendTo">The string value of the email's send to property.</param>
    ''' <param name="Subject">The string value of the email's subject property.</param>
    ''' <param name="Body">The string value of the email's body property.</param>
    ''' <returns>The result of the send opperation is returned.</returns>
    Public Function SendEmailUsingOutlook(SendTo As String, Subject As String, Body As String) As Boolean
        Dim Outlook As Object
        Dim Session As Object
        Dim MailItem As Object

        Try
            Outlook = CreateObject("Outlook.Application")
            Session = Outlook.GetNamespace("MAPI")
            ' 0 is the Outlook mail item type.
            MailItem = Outlook.CreateItem(0)
            MailItem.To = SendTo
            MailItem.Subject = Subject
            MailItem.Body = Body

            ' With no recipient, Send would fail, so the message is shown for the user to address.
            ' True then means only that no exception occurred, not that mail went out.
            If SendTo = "" Then
                MailItem.Display()
            Else
                MailItem.Send()
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#Region "Threaded Progress Section"
    ''' <summary>
    ''' Shows the progress window with Value out of Maximum, on the editor's thread when called
    ''' from another one.
    ''' </summary>
    Public Sub DisplayProgress(ByVal ProgressText As String, ByVal Maximum As Integer, ByVal Value As Integer)
        Dim args As Object() = {ProgressText, Value, Maximum}
        If HomeForm IsNot Nothing AndAlso HomeForm.IsHandleCreated AndAlso HomeForm.InvokeRequired Then
            HomeForm.Invoke(New Action(Of Object())(AddressOf OnDisplayProgress), New Object() {args})
        Else
            OnDisplayProgress(args)
        End If
    End Sub

    Public Sub HideProgress()
        If Progress IsNot Nothing AndAlso Not Progress.IsDisposed Then
            Progress.Close()
            Progress.Dispose()
        End If
        Progress = Nothing
    End Sub

    'we can use this in non UI threads
    Private Sub OnDisplayProgress(Args As Object())
        Try
            ' Args must hold text, value and multiplier in that order. A short array or bad types
            ' are swallowed by the empty Catch.
            Dim OurText As Object = Args(0)
            Dim OurValue As Object = Args(1)
            Dim OurMultiplier As Object = Args(2)

            ' The form is rebuilt if it was never made or has been closed and disposed.
            If Progress Is Nothing Then
                Progress = New ProgressForm()
            End If

            If Progress.IsDisposed Then
                Progress = New ProgressForm()
            End If

            Progress.StartUpdateProgress(CStr(OurText), CInt(OurValue), CInt(OurMultiplier))
        Catch ex As Exception

        End Try
    End Sub

    'we can use this in non UI threads
    Private Sub OnUpdateProgress(Args As Object())
        Try
            Dim OurText As Object = Args(0)
            Dim OurValue As Object = Args(1)
            Dim OurMultiplier As Object = Args(2)

            If Progress Is Nothing Then
                Progress = New ProgressForm()
            End If

            If Progress.IsDisposed Then
                Progress = New ProgressForm()
            End If

            Progress.StartUpdateProgress(CStr(OurText), CInt(OurValue), CInt(OurMultiplier))
        Catch ex As Exception

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Procedure handles unhadled exceptions.
    ''' </summary>
    Public Sub HandleUnhandled()
        ' Call this once at startup. Each call adds the handlers again, so every error would be
        ' logged more than once.
        Dim CurrentDomain As AppDomain = AppDomain.CurrentDomain
        ' This handler only logs. It does not stop the process from ending.
        AddHandler CurrentDomain.UnhandledException, AddressOf UnhandledExceptionHandler

        ' Add the event handler for handling UI thread exceptions to the event.
        AddHandler Application.ThreadException, AddressOf UnhandledThreadExceptionHandler

    End Sub

    ''' <summary>
    ''' Handles unhandled exceptions as event.
    ''' </summary>
    Private Sub UnhandledExceptionHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Dim Error_object As Exception = CType(e.ExceptionObject, Exception)
        Console.WriteLine(Error_object.Message + vbCrLf + "Stack Trace : " + Error_object.StackTrace)
    End Sub

    ''' <summary>
    ''' Handles exceptions of threads.
    ''' </summary>
    Private Sub UnhandledThreadExceptionHandler(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        If (e.Exception Is Nothing) Then
            Console.WriteLine("Unhandled thread exception")
        Else
            Console.WriteLine(e.Exception.Message + vbCrLf + "Stack Trace : " + e.Exception.StackTrace)
        End If
    End Sub

    ''' <summary>
    ''' Previews the letter layout.
    ''' </summary>
    ''' <param name="Letter">The form letter template to create and preview.</param>
    Public Function AcceptsTestLetter(Letter As FormLetterTemplate) As Boolean
        MsgBox("Office Tools will now display the first letter in the Form Letter list." & vbCrLf & vbCrLf &
               "Do not send this letter. You will be asked if you accept the layout after you close the letter.",
               MsgBoxStyle.Information, "Test Letter")

        Try
            Dim OutlookObject = CreateObject("Outlook.Application")
            Dim objItems = OutlookObject.GetNamespace("MAPI")
            Dim NewMessage = OutlookObject.CreateItem(0)

            With NewMessage
                Using RText As New RichTextBox
                    .Subject = Letter.Title
                    ' Bodies are stored as RTF. The RichTextBox converts them to the plain text
                    ' that Body takes.
                    RText.Rtf = Letter.Body
                    .Body = RText.Text

                    'add some space
                    .Body += vbCrLf & vbCrLf
                    ' Setting Rtf to text that is not RTF throws, so a plain-text signature is
                    ' appended as it stands.
                    Try
                        RText.Rtf = Letter.Signature
                        .Body += RText.Text
                    Catch
                        'If error there is a chance there is no signature to set so we set just to letter
                        .Body += Letter.Signature
                    End Try
                    .Display()
                End Using
            End With

            If MsgBox("Do you accept the layout of this letter?", vbYesNo + vbQuestion, "Accept Layout?") = vbYes Then
                NewMessage = Nothing
                objItems = Nothing
                OutlookObject = Nothing

                Return True
            Else
                NewMessage = Nothing
                objItems = Nothing
                OutlookObject = Nothing

                Return False
            End If
        Catch ex As Exception
            ' After this message the function ends without Return, so it gives False.
            MsgBox(ex.Message)
        End Try
    End Function

#Region "LetterList"

    ''' <summary>
    ''' Gets the contacts email address as formated in the database.
    ''' </summary>
    ''' <param name="ContactID">int value of the contacts ID.</param>
    ''' <returns>String value of the contacts email address.</returns>
    Public Function GetEmailAddress(ContactID As Integer) As String
        Dim SQL As String
        Dim Results As String

        Dim SQLDBConn = New SqlConnection(GetSQLConnectionString)
        Dim SQLDBComm As SqlCommand

        SQL = "SELECT IsNull(fldEmailAddress, '') FROM tblContacts WHERE fldContactID = @ContactID"
        SQLDBComm = New SqlCommand(SQL, SQLDBConn)
        SQLDBComm.Parameters.AddWithValue("@ContactID", ContactID)

        Results = ""
        Try
            SQLDBConn.Open()
            ' IsNull in the query keeps DBNull out. When no contact row matches, ExecuteScalar
            ' returns Nothing, which the check below turns into "". A failed connection or query
            ' also leaves "".
            Results = CStr(SQLDBComm.ExecuteScalar)
            SQLDBConn.Close()
        Catch ex As Exception

        Finally
            SQLDBConn.Dispose()
        End Try

        If Results Is Nothing Then
            Results = ""
        End If

        If Results.Contains("#") Then
            Results = Results.Split("#"c)(1)
            Results = Results.ToLower.Replace("mailto:", "")
        End If

        Return Results
    End Function

#End Region

    ''' <summary>
    ''' Leaves bound combo boxes with nothing selected and nothing shown. A bound box on a later row
    ''' that is set to -1 once lands on row 0 (its position in the list cannot go before the first
    ''' row), so each is set twice; a box bound while its form was showing keeps its first row's
    ''' text with nothing selected (seen under Mono), so the text is emptied too.
    ''' </summary>
    Public Sub ClearSelection(ByVal ParamArray Boxes() As ComboBox)
        For Each box As ComboBox In Boxes
            box.SelectedIndex = -1
            box.SelectedIndex = -1
            box.Text = ""
        Next
    End Sub

End Module
