' Gathers module-level helpers for sending mail, showing a status window, building folders,
' running SQL and keeping calls, to-dos and schedules in step with the activity list. Mail goes
' out in three ways: late-bound Outlook automation, an SmtpClient configured from the company
' record with id 0, or a mailto: URI handed to the shell. Every send overload catches exceptions
' raised while sending and returns False. The status helpers share the module field _StatusText,
' so DisplayStatusText creates the window that CloseStatusText later tears down. The activity
' helpers find an existing event with GetEventID, change or create an Activity through
' ActivityManager, save it and then call RefreshActivityList.
Imports System.Data.SqlClient
Imports System.Net.Mail


Partial Module Utility

#Region "H - Mapi/Email"
    ''' <summary>
    ''' Send Email Using Outlook
    ''' </summary>
    ''' <param name="SendTo">To address</param>
    ''' <param name="Subject">Email Subject</param>
    ''' <param name="Body">Email Body</param>
    ''' <returns>If the email is sent successfully</returns>
    Public Function SendEmailUsingOutlook(ByVal SendTo As String, ByVal Subject As String, ByVal Body As String) As Boolean
        ' Outlook is reached by late binding through CreateObject, so no interop reference is
        ' needed. Any COM failure, including Outlook not being installed, lands in the Catch and
        ' gives False.
        Try
            Dim myOutlook As Object = CreateObject("Outlook.Application")
            Dim NS As Object = myOutlook.GetNamespace("MAPI")
            Dim MailMessage As Object = myOutlook.CreateItem(0)
            MailMessage.To = SendTo
            MailMessage.Subject = Subject
            MailMessage.Body = Body

            ' An empty address opens the message on screen for the user to finish instead of
            ' sending it. True is returned in that case too, so True means the item was sent or
            ' shown, not that it was delivered.
            If SendTo = "" Then
                MailMessage.Display()
            Else
                MailMessage.Send()
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Send Email Using Outlook
    ''' </summary>
    ''' <param name="SendTo">To address</param>
    ''' <param name="BCC">Blind copy address</param>
    ''' <param name="Subject">Email Subject</param>
    ''' <param name="Body">Email Body</param>
    ''' <returns>If the email is sent successfully</returns>
    Public Function SendEmailUsingOutlook(ByVal SendTo As String, ByVal BCC As String, ByVal Subject As String, ByVal Body As String) As Boolean
        ' Same flow as the three-argument overload, with the BCC string passed straight to
        ' Outlook's BCC property.
        Try
            Dim myOutlook As Object = CreateObject("Outlook.Application")
            Dim NS As Object = myOutlook.GetNamespace("MAPI")
            Dim MailMessage As Object = myOutlook.CreateItem(0)
            MailMessage.To = SendTo
            MailMessage.Subject = Subject
            MailMessage.Body = Body
            MailMessage.BCC = BCC

            If SendTo = "" Then
                MailMessage.Display()
            Else
                MailMessage.Send()
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Send Email Using Outlook
    ''' </summary>
    ''' <param name="SendTo">To address</param>
    ''' <param name="Subject">Email Subject</param>
    ''' <param name="Body">Email Body</param>
    ''' <param name="Attachment">File to attach</param>
    ''' <returns>If the email is sent successfully</returns>
    Public Function SendEmailUsingOutlook(ByVal SendTo As String, ByVal Subject As String, ByVal Body As String, ByVal Attachment As IO.FileInfo) As Boolean
        Try
            Dim myOutlook As Object = CreateObject("Outlook.Application")
            Dim NS As Object = myOutlook.GetNamespace("MAPI")
            Dim MailMessage As Object = myOutlook.CreateItem(0)
            MailMessage.To = SendTo
            MailMessage.Subject = Subject
            MailMessage.Body = Body
            ' Outlook takes the attachment by its full path. A Nothing Attachment throws here, and
            ' the method returns False before anything is shown or sent.
            MailMessage.Attachments.Add(Attachment.FullName)
            If SendTo = "" Then
                MailMessage.Display()
            Else
                MailMessage.Send()
            End If
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Send Email Using the SMTP Server with or without authentication
    ''' To set the details for this type of email use the 
    '''   Date\Time Settings screen in your System Manager
    ''' </summary>
    ''' <param name="SendTo">To address</param>
    ''' <param name="Subject">Email Subject</param>
    ''' <param name="Body">Email Body</param>
    ''' <returns>If the email is sent successfully</returns>
    Public Function SendEmailUsingSMTP(ByVal SendTo As String,
                                ByVal Subject As String,
                                ByVal Body As String) As Boolean
        ' Settings come from the company record built with id 0. Reading them and setting up the
        ' SmtpClient happen outside the Try, so failures there propagate to the caller instead of
        ' returning False.
        Dim MyCompany As New MyCompany(0)
        With MyCompany.MyCompany1
            Dim SMTPServer As String = .EmailSMTPServer
            Dim SMTPUserName As String = .EmailSMTPAccount
            Dim SMTPPassword As String = .EmailSMTPPassword
            Dim SMTPPort As Integer = 25
            Dim MailFrom As String = .EmailSMTPMailFrom

            ' The server setting may carry a port as "host;port". For "host;587" the host becomes
            ' "host" and the port 587. For "host;" or "host;abc" CInt throws, the empty Catch
            ' swallows it, and the port stays 25.
            If SMTPServer.Contains(";") Then
                Dim ServerParts() As String = SMTPServer.Split(";"c)
                SMTPServer = ServerParts(0)
                Try
                    SMTPPort = CInt(ServerParts(1))
                Catch ex As Exception
                End Try
            End If
            Dim Smtp As SmtpClient
            Smtp = New SmtpClient(SMTPServer, SMTPPort)
            ' Authentication type 1 sends the stored account and password; any other value uses
            ' the default credentials of the running process.
            If .EmailSMTPAuthenticationType = 1 Then
                Dim Credentials As New System.Net.NetworkCredential(SMTPUserName, SMTPPassword)
                Smtp.Credentials = Credentials
            Else
                Smtp.UseDefaultCredentials = True
            End If

            Try
                ' MailMessage parses the from and to strings here, so a malformed address throws
                ' inside the Try and the method returns False.
                Dim mm As New Net.Mail.MailMessage(MailFrom, SendTo, Subject, Body)
                Smtp.Send(mm)
                Return True
            Catch ex As Exception
                Return False
            End Try

        End With
    End Function

    ''' <summary>
    ''' Send Email Using the SMTP Server with or without authentication
    ''' To set the details for this type of email use the 
    '''   Date\Time Settings screen in your System Manager
    ''' </summary>
    ''' <param name="SendTo">To address</param>
    ''' <param name="BCC">Blind copy addresses, separated by semicolons</param>
    ''' <param name="Subject">Email Subject</param>
    ''' <param name="Body">Email Body</param>
    ''' <returns>If the email is sent successfully</returns>
    Public Function SendEmailUsingSMTP(ByVal SendTo As String,
                                ByVal BCC As String,
                                ByVal Subject As String,
                                ByVal Body As String) As Boolean
        ' Same configuration steps as the three-argument SMTP overload; only the BCC handling
        ' differs.
        Dim MyCompany As New MyCompany(0)
        With MyCompany.MyCompany1
            Dim SMTPServer As String = .EmailSMTPServer
            Dim SMTPUserName As String = .EmailSMTPAccount
            Dim SMTPPassword As String = .EmailSMTPPassword
            Dim SMTPPort As Integer = 25
            Dim MailFrom As String = .EmailSMTPMailFrom

            If SMTPServer.Contains(";") Then
                Dim ServerParts() As String = SMTPServer.Split(";"c)
                SMTPServer = ServerParts(0)
                Try
                    SMTPPort = CInt(ServerParts(1))
                Catch ex As Exception
                End Try
            End If
            Dim Smtp As SmtpClient
            Smtp = New SmtpClient(SMTPServer, SMTPPort)
            If .EmailSMTPAuthenticationType = 1 Then
                Dim Credentials As New System.Net.NetworkCredential(SMTPUserName, SMTPPassword)
                Smtp.Credentials = Credentials
            Else
                Smtp.UseDefaultCredentials = True
            End If

            Try
                Dim mm As New Net.Mail.MailMessage(MailFrom, SendTo, Subject, Body)
                ' Each semicolon-separated entry is added as-is. Empty entries, such as an empty
                ' BCC or a trailing semicolon, are skipped.
                For Each s As String In BCC.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                    ' Each entry is parsed as it is added, so a single bad address throws and the
                    ' whole send returns False.
                    mm.Bcc.Add(s)
                Next
                Smtp.Send(mm)
                Return True
            Catch ex As Exception
                Return False
            End Try

        End With
    End Function

    ''' <summary>
    ''' Send Email Using the SMTP Server with or without authentication
    ''' To set the details for this type of email use the 
    '''   Date\Time Settings screen in your System Manager
    ''' </summary>
    ''' <param name="SendTo">To address</param>
    ''' <param name="Subject">Email Subject</param>
    ''' <param name="Body">Email Body</param>
    ''' <param name="Attachment">File to attach</param>
    ''' <returns>If the email is sent successfully</returns>
    Public Function SendEmailUsingSMTP(ByVal SendTo As String,
                                ByVal Subject As String,
                                ByVal Body As String,
                                ByVal Attachment As IO.FileInfo) As Boolean

        ' Settings are handled exactly as in the other SMTP overloads; only the attachment step is
        ' added.
        Dim LinqCompany As New MyCompany(0)
        With LinqCompany.MyCompany1
            Dim SMTPServer As String = .EmailSMTPServer
            Dim SMTPUserName As String = .EmailSMTPAccount
            Dim SMTPPassword As String = .EmailSMTPPassword
            Dim SMTPPort As Integer = 25
            Dim MailFrom As String = .EmailSMTPMailFrom

            If SMTPServer.Contains(";") Then
                Dim ServerParts() As String = SMTPServer.Split(";"c)
                SMTPServer = ServerParts(0)
                Try
                    SMTPPort = CInt(ServerParts(1))
                Catch ex As Exception
                End Try
            End If
            Dim Smtp As SmtpClient
            Smtp = New SmtpClient(SMTPServer, SMTPPort)
            If .EmailSMTPAuthenticationType = 1 Then
                Dim Credentials As New System.Net.NetworkCredential(SMTPUserName, SMTPPassword)
                Smtp.Credentials = Credentials
            Else
                Smtp.UseDefaultCredentials = True
            End If
            Try
                Dim mm As New Net.Mail.MailMessage(MailFrom, SendTo, Subject, Body)
                ' The Attachment is built from the file path inside the Try, so a missing or
                ' unreadable file ends in False rather than an exception.
                Dim mmAttach As New System.Net.Mail.Attachment(Attachment.FullName)
                mm.Attachments.Add(mmAttach)
                Smtp.Send(mm)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End With
    End Function

    ''' <summary>
    ''' Linqlayer.SendEmailUsingDefaultProvider
    ''' Send email using the computers default email provider
    ''' Example code
    ''' If SendEmailUsingDefaultProvider("me@here.com?Subject=Test%20Subject&Body=This%20body%20has%20a%20crlf%0D%0AAnd%20then%0D%0Asome.") Then
    ''' MsgBox("Email Sent!")
    ''' 
    ''' No attachments can be added
    ''' </summary>
    ''' <returns>Returns true if mailer is called without exception</returns>
    Public Function SendEmailUsingDefaultProvider(ByVal SendTo As String, ByVal Subject As String, ByVal Body As String) As Boolean
        Try
            ' Only line breaks are encoded. For Body "a" & vbCrLf & "b" the URI ends
            ' "Body=a%0D%0Ab", while spaces, ampersands or question marks in any argument pass
            ' through unchanged and can split the query.
            Dim s As String = String.Format("mailto:{0}?Subject={1}&Body={2}", SendTo, Subject, Body)
            s = s.Replace(vbCrLf, "%0D%0A")
            ' Process.Start hands the mailto: URI to whatever handler the machine has registered,
            ' so True only means the handler was launched, not that mail was sent.
            Process.Start(s)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Linqlayer.SendEmailUsingDefaultProvider
    ''' Send email using the computers default email provider
    ''' Example code
    ''' If SendEmailUsingDefaultProvider("me@here.com?Subject=Test%20Subject&Body=This%20body%20has%20a%20crlf%0D%0AAnd%20then%0D%0Asome.") Then
    ''' MsgBox("Email Sent!")
    ''' 
    ''' No attachments can be added
    ''' </summary>
    ''' <returns>Returns true if mailer is called without exception</returns>
    Public Function SendEmailUsingDefaultProvider(ByVal SendTo As String, ByVal BCC As String, ByVal Subject As String, ByVal Body As String) As Boolean
        Try
            Dim s As String = String.Format("mailto:{0}?Subject={1}&Body={2}", SendTo, Subject, Body)
            ' The bcc field is appended after Body and goes through the same line-break
            ' replacement as the rest of the URI.
            s &= String.Format("&bcc={0}", BCC)
            s = s.Replace(vbCrLf, "%0D%0A")
            Process.Start(s)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Misc Utilities"

    ''' <summary>
    ''' Shows the status window with the given text, creating it when there is none.
    ''' </summary>
    Public Sub DisplayStatusText(ByVal StatusText As String, ByVal Caption As String)
        ' A window that has been closed ends up disposed, so it is replaced with a new StatusText
        ' rather than reused.
        If _StatusText Is Nothing OrElse _StatusText.IsDisposed Then _StatusText = New StatusText
        _StatusText.ShowStatus(StatusText, Caption)
    End Sub

    ''' <summary>
    ''' Closes and disposes the shared status window if it is still alive, then clears the field so
    ''' the next DisplayStatusText builds a fresh one.
    ''' </summary>
    Public Sub CloseStatusText()
        If Not _StatusText Is Nothing Then
            If Not _StatusText.IsDisposed Then
                _StatusText.Close()
                _StatusText.Dispose()
            End If
            _StatusText = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Creates the folder after first recursing upward to create any missing parent, so a deep path
    ''' such as A\B\C is built from the top down. Folders that already exist are left as they are.
    ''' </summary>
    Public Sub CreateDirectory(ByVal Path As String)
        Dim DirInfo As New IO.DirectoryInfo(Path)
        If Not DirInfo.Parent.Exists Then
            CreateDirectory(DirInfo.Parent.FullName)
        End If
        If Not DirInfo.Exists Then
            DirInfo.Create()
        End If
    End Sub

    ''' <summary>
    ''' Stores or updates the link between a local item and an entry id for the current employee,
    ''' keyed by item type, item id and employee id.
    ''' </summary>
    Public Sub SetEntryID(ByVal ItemType As olMappingsItemType, ByVal ItemID As Integer, ByVal EntryID As String, ByVal LastModified As Date)
        Dim EmployeeID As Integer = GetEmployeeID()
        With db
            ' The query is deferred, so Count and the For Each each run it against the database.
            Dim ctol = From c In .OLMappings Where c.ItemType = ItemType And c.ItemID = ItemID And c.EmployeeID = EmployeeID
            If ctol.Count > 0 Then
                ' Only the first matching row is updated and saved; Exit For leaves any further
                ' rows with the same key untouched. The key fields are written back with the
                ' values they already hold.
                For Each c As OLMapping In ctol
                    c.EmployeeID = EmployeeID
                    c.EntryID = EntryID
                    c.ItemID = ItemID
                    c.ItemType = ItemType
                    c.LastModified = LastModified
                    .SubmitChanges()
                    Exit For
                Next
            Else
                ' When no row exists yet, a new mapping is inserted and submitted straight away.
                Dim newC As New OLMapping
                newC.EmployeeID = EmployeeID
                newC.EntryID = EntryID
                newC.ItemID = ItemID
                newC.ItemType = ItemType
                newC.LastModified = LastModified
                .OLMappings.InsertOnSubmit(newC)
                .SubmitChanges()
            End If
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Builds the contact's document folder under the path configured on the contact's company
    ''' record. It then adds one subfolder per document category, each name passed through
    ''' MakeStringPathFriendly.
    ''' </summary>
    Public Sub CreateDocManagementFolder(ByVal Contact As Contact)
        Dim ContactName As String = MakeStringPathFriendly(Contact.CompanyName)
        Dim company As New MyCompany(Contact.CompanyID)
        Dim Path As String = company.MyCompany1.DocumentManageFoldersPath

        If Path.Substring(Path.Length - 2) <> "\" Then Path &= "\"

        Path &= ContactName
        CreateDirectory(Path)

        Dim DocumentCategories As New DocCategoryManager
        ' Category subfolders go through CreateDirectory, so existing ones are kept and only
        ' missing ones are added.
        For Each Category As DocCategory In DocumentCategories
            Dim path2 As String = Path
            path2 &= "\" & MakeStringPathFriendly(Category.Description)
            CreateDirectory(path2)
        Next
    End Sub

    ''' <summary>
    ''' Same folder layout as the Contact overload, but the name and company id are passed in
    ''' directly.
    ''' </summary>
    Public Sub CreateDocManagementFolder(ByVal ContactName As String, ByVal CompanyID As Integer)
        ContactName = MakeStringPathFriendly(ContactName)
        Dim company As New MyCompany(CompanyID)
        Dim Path As String = company.MyCompany1.DocumentManageFoldersPath

        If Path.Substring(Path.Length - 2) <> "\" Then Path &= "\"

        Path &= ContactName
        CreateDirectory(Path)

        Dim DocumentCategories As New DocCategoryManager
        For Each Category As DocCategory In DocumentCategories
            Dim path2 As String = Path
            path2 &= "\" & MakeStringPathFriendly(Category.Description)
            CreateDirectory(path2)
        Next
    End Sub

    ''' <summary>
    ''' Runs through the shared data context's ExecuteCommand, where {0}, {1} placeholders in sql
    ''' are bound to the parameters array. Errors are swallowed unless ThrowOnException is True.
    ''' </summary>
    Public Sub RunSQL(ByVal sql As String, ByVal parameters() As Object, Optional ByVal ThrowOnException As Boolean = False)
        Try
            db.ExecuteCommand(sql, parameters)
        Catch ex As Exception
            If ThrowOnException Then Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Uses its own SqlConnection rather than the data context. This lets it run while another
    ''' connection holds an open reader, as FixWorkCodeInvoices needs.
    ''' </summary>
    Public Sub RunSQL(ByVal sql As String)
        Dim con As New SqlConnection(GetSQLConnectionString)
        Dim cmd As New SqlCommand(sql, con)
        con.Open()
        cmd.ExecuteNonQuery()
        con.Close()
        cmd.Dispose()
        con.Dispose()
    End Sub

    ''' <summary>
    ''' Fills in missing work code description ids. Each detail row with fldWorkCodeDescID = 0 gets
    ''' the fldID of the description row that has the same invoice and work code.
    ''' </summary>
    Public Sub FixWorkCodeInvoices()
        Dim con As New SqlConnection(GetSQLConnectionString)
        Dim sql As String = "SELECT * FROM tblInvoicePartialDetailSub WHERE fldWorkCodeDescID = 0"
        Dim cmd As New SqlCommand(sql, con)
        Dim rs As SqlDataReader
        con.Open()
        rs = cmd.ExecuteReader
        While rs.Read
            Dim ToUpdate As Integer
            Dim InvoiceID As Integer = CInt(rs("fldTimeCardInvoiceID"))
            Dim WorkCodeID As Integer = CInt(rs("fldTimeCardWorkCodeID"))
            ' For example, a row with invoice 12 and work code 3 looks up the description row with
            ' those two values. If that row's fldID is 40, the update below writes 40.
            ToUpdate = CInt(DLookup("fldID", "tblInvoiceWorkCodeDescription", String.Format("fldIWCDInvoiceID = {0} AND fldIWCDWorkCodeID = {1}", InvoiceID, WorkCodeID)))
            ' The update hits every row with that invoice and work code pair, so later rows of the
            ' same pair in the reader are written again with the same value. It runs on a separate
            ' connection because this one is busy with the reader.
            RunSQL(String.Format("UPDATE tblInvoicePartialDetailSub SET fldWorkCodeDescID = {0} WHERE fldTimeCardInvoiceID = {1} AND fldTimeCardWorkCodeID = {2}", ToUpdate, InvoiceID, WorkCodeID))
        End While
        con.Close()
        con.Dispose()
    End Sub

#Region "Completed from Main Forms"

    ''' <summary>
    ''' Marks the call's activity as done. An event id of 0 means no activity exists for the call,
    ''' and a missing activity also ends the method without changes.
    ''' </summary>
    Public Sub CompleteActivityListEvent(ByVal c As Calls)
        Dim ActivityManager As New ActivityManager
        Dim EventID As Integer = GetEventID(c.CallID, CALL_EVENT, c.CallFor)
        If EventID = 0 Then Exit Sub
        Dim a As Activity = ActivityManager.GetActivity(EventID)
        If a Is Nothing Then Exit Sub
        a.Done = True
        ActivityManager.Save(a)
        RefreshActivityList()
    End Sub

    Public Sub CompleteActivityListEvent(ByVal t As ToDo)
        Dim ActivityManager As New ActivityManager
        ' The to-do's activity is looked up by its id and owning employee. The method ends early
        ' when there is no event id or no stored activity.
        Dim EventID As Integer = GetEventID(t.ToDoID, TODO_EVENT, t.EmployeeID)
        If EventID = 0 Then Exit Sub
        Dim a As Activity = ActivityManager.GetActivity(EventID)
        If a Is Nothing Then Exit Sub
        If Not EventID = 0 Then
            Dim b As Activity = ActivityManager.GetActivity(EventID)
            If b Is Nothing Then Exit Sub
            a = b
            a.Done = True
            ActivityManager.Save(a)
            RefreshActivityList()
        End If
    End Sub

    Public Sub CompleteActivityListEvent(ByVal d As Document)
    End Sub

    Public Sub CompleteActivityListEvent(ByVal p As Project)
    End Sub

    Public Sub CompleteActivityListEvent(ByVal a As ProjectAssignment)
    End Sub

    Public Sub CompleteActivityListEvent(ByVal b As ProjectBudgetInfo)
    End Sub

    ''' <summary>
    ''' Marks a schedule's activity done the same way as the call overload, keyed by schedule id and
    ''' employee.
    ''' </summary>
    Public Sub CompleteActivityListEvent(ByVal s As Schedule)
        Dim ActivityManager As New ActivityManager
        Dim EventID As Integer = GetEventID(s.ScheduleID, SCHD_EVENT, s.EmployeeID)
        If EventID = 0 Then Exit Sub
        Dim a As Activity = ActivityManager.GetActivity(EventID)
        If a Is Nothing Then Exit Sub
        a.Done = True
        ActivityManager.Save(a)
        RefreshActivityList()
    End Sub

    ''' <summary>
    ''' Creates or updates the activity list entry that mirrors a call, then saves it and refreshes
    ''' the list.
    ''' </summary>
    Public Sub CreateActivityListEvent(ByVal c As Calls)
        Dim EventExists As Boolean = False
        Dim ActivityManager As New ActivityManager(c.CallFor, True, Date.Now.Date) '1 = Calls
        Dim EventID As Integer = GetEventID(c.CallID, CALL_EVENT, c.CallFor)
        Dim a As Activity
        If EventID <> 0 Then
            EventExists = True
            a = ActivityManager.GetActivity(EventID)
            ' If the stored activity can't be loaded, a new one is created. EventExists is still
            ' True, so the block that sets the initial Unread, Dismissed and Done values is
            ' skipped.
            If a Is Nothing Then a = ActivityManager.Create
        Else
            a = ActivityManager.Create
        End If

        a.EventTypeID = CALL_EVENT
        a.EventDate = c.CallDate.Date
        a.EventTime = c.CallTime
        a.CompanyName = GetCompanyName(c.ContactID)
        a.ContactID = c.ContactID
        a.Description = c.Subject
        a.CompletedFromActivityList = False
        a.Deleted = False
        a.EventFrom = c.CallFrom
        a.ID = c.CallID
        a.Notes = c.Notes
        a.Priority = c.Priority
        ' Only new entries start unread, not dismissed and not done; an existing entry keeps the
        ' state the user gave it.
        If Not EventExists Then
            a.Unread = True
            a.Dismissed = False
            a.Done = False
        End If
        ' Completion only ever sets Done; reopening a call does not clear Done on an existing
        ' activity.
        If c.Completed Then a.Done = True
        a.EmployeeID = c.CallFor
        ' For calls, a reminder puts the activity on the list from the call date with a fixed
        ' value of 1 day. NullDate means no reminder.
        If c.ReminderDateTime <> NullDate Then
            a.ActivityListOn = True
            a.ActivityListDate = c.CallDate.Date
            a.ActivityListUnit = Activity.olReminderUnits.Days
            a.ActivityListValue = 1
        Else
            a.ActivityListOn = False
        End If
        ' The popup time is copied from the call's reminder time. Without Popup, only PopupOn is
        ' cleared and ReminderDate keeps its value.
        If c.Popup Then
            a.PopupOn = True
            a.ReminderDate = c.ReminderDateTime
        Else
            a.PopupOn = False
        End If
        ActivityManager.Save(a)
        RefreshActivityList()

    End Sub

    Public Sub CreateActivityListEvent(ByVal t As ToDo)
        Dim EventExists As Boolean = False
        Dim ActivityManager As New ActivityManager(t.EmployeeID, True, Date.Now.Date) '2 = To Do
        Dim EventID As Integer = GetEventID(t.ToDoID, TODO_EVENT, t.EmployeeID)
        Dim a As Activity
        If EventID <> 0 Then
            EventExists = True
            a = ActivityManager.GetActivity(EventID)
            If a Is Nothing Then a = ActivityManager.Create
        Else
            a = ActivityManager.Create
        End If

        a.EmployeeID = t.EmployeeID
        a.EventTypeID = TODO_EVENT
        a.EventDate = t.ToDoDate.Date
        a.EventTime = t.ToDoTime
        a.CompanyName = GetCompanyName(t.ContactID)
        a.ContactID = t.ContactID
        a.Description = t.Subject
        a.CompletedFromActivityList = False
        a.Deleted = False
        a.EventFrom = t.ToDoFor
        a.ID = t.ToDoID
        a.Notes = t.Notes
        a.Priority = t.Priority
        If Not EventExists Then
            a.Unread = True
            a.Dismissed = False
            a.Done = False
        End If
        If t.Completed Then a.Done = True
        ' Unlike calls, a to-do's own reminder unit and value set how far ahead the activity list
        ' entry appears.
        If t.ReminderDateTime <> NullDate Then
            a.ActivityListOn = True
            a.ActivityListDate = t.ToDoDate.Date
            a.ActivityListUnit = t.ReminderUnit
            a.ActivityListValue = t.ReminderValue
        Else
            a.ActivityListOn = False
        End If
        If t.Popup Then
            a.PopupOn = True
            a.ReminderDate = t.ReminderDateTime
        Else
            a.PopupOn = False
        End If
        ActivityManager.Save(a)
        RefreshActivityList()

    End Sub

    Public Sub CreateActivityListEvent(ByVal d As Document)
    End Sub

    Public Sub CreateActivityListEvent(ByVal p As Project)
    End Sub

    Public Sub CreateActivityListEvent(ByVal a As ProjectAssignment)
    End Sub

    Public Sub CreateActivityListEvent(ByVal b As ProjectBudgetInfo)
    End Sub

#End Region

End Module
