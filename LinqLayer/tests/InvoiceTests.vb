Imports netDumbster.smtp

Public Class InvoiceTests
    ''' <summary>
    ''' Inserts a current contact with a unique name and returns its key; CONVERT keeps the scalar
    ''' an Int32 rather than the numeric value SCOPE_IDENTITY() yields.
    ''' </summary>
    Private Shared Function NewContactID() As Integer
        Return CInt(Db.Run("INSERT INTO tblContacts (fldCompanyName, fldCurrent) VALUES (@n, 1); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@n", Unique("Billed")))
    End Function

    <Fact>
    Public Sub AnInvoiceIsSavedForItsContactAndStampsItsTimeCards()
        Dim contactID As Integer = NewContactID()
        ' The card is inserted without an invoice column, so the stamp checked below can only come
        ' from saving the invoice.
        Dim card As Integer = CInt(Db.Run("INSERT INTO tblTimeCard (fldTimeCardContactID, fldTimeCardWorkCodeID, fldTimeCardTotalTime, fldTimeCardDate) VALUES (@c, 9, 1, '2026-03-02'); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@c", contactID))
        Dim invoiceID As Integer
        Using im As New InvoiceManager(contactID)
            Dim inv As Invoice = im.CreateNewInvoice(contactID)
            inv.InvoiceDate = New Date(2026, 3, 31)
            inv.InvoiceTimeCards.AddTimeCard(card)
            ' Save assigns InvoiceID and writes it onto the added card, which the direct query
            ' below reads back.
            im.Save(inv)
            invoiceID = inv.InvoiceID
        End Using
        Assert.NotEqual(0, invoiceID)
        Assert.Equal(invoiceID, Db.Run("SELECT fldTimeCardInvoiceID FROM tblTimeCard WHERE fldTimeCardID = @t", "@t", card))
        ' The contact's print-aging default is switched on only after the invoice exists; the
        ' False expected below shows a saved invoice keeps its own setting instead of rereading
        ' the contact's.
        Db.Run("UPDATE tblContacts SET fldInvoiceDefaultPrintAging = 1 WHERE fldContactID = @c", "@c", contactID)
        Using im As New InvoiceManager(contactID)
            Assert.Equal(contactID, im.Single().ContactID)
            Assert.False(im.Single().PrintAging)
            Assert.Equal(contactID, im.GetBillToContactID(contactID))
        End Using
        Using im As New InvoiceManager(contactID)
            ' This overload appends an invoice with the given amount to the manager, so Last() is
            ' that invoice; deleting it must leave only the one saved above.
            im.CreateNewInvoice(contactID, True, InvoiceAmount:=250)
            Assert.Equal(250, im.Last().Amount)
            im.Delete(im.Last())
            Assert.Single(im)
            Dim cards As New TimeCardManager(contactID, TimeCardManager.InvoicedType.Not_Invoiced)
            im.CreateNewInvoice(contactID, cards)
            ' Assert.Same requires the new invoice to hold this very manager as its time cards,
            ' not a copy.
            Assert.Same(cards, im.Last().InvoiceTimeCards)
        End Using
    End Sub

    <Fact>
    Public Sub PaymentsAreAddedSavedAndDeleted()
        Dim contactID As Integer = NewContactID()
        Using pm As New PaymentManager(contactID)
            Dim p As Payment = pm.AddNew()
            p.ContactID = contactID
            p.Amount = 125.5
            p.PaymentDate = New Date(2026, 4, 1)
            pm.Save(p)
        End Using
        Using pm As New PaymentManager(contactID)
            Assert.Equal(125.5, pm.Single().Amount)
            pm.Delete(pm.Single())
        End Using
        ' Counting directly confirms that Delete removed the row from the table, not just from the
        ' manager.
        Assert.Equal(0, Db.Run("SELECT COUNT(*) FROM tblPayments WHERE fldPaymentContactID = @c", "@c", contactID))
    End Sub

    <Fact>
    Public Sub MailGoesThroughTheCompanysSmtpServerOrOutlook()
        ' The in-process server on port 2525 receives what SendEmail sends; Finally stops it even
        ' when an assertion fails, which frees the port.
        Dim server As SimpleSmtpServer = SimpleSmtpServer.Start(2525)
        Try
            ' Send type 2 with server 'localhost;2525' points delivery at the test server, with
            ' host and port in one field; these company settings stay in place after the test.
            Db.Run("UPDATE tblMyCompanyInfo SET fldEmailSendType = 2, fldEmailSMTPServer = 'localhost;2525', fldEmailSMTPMailFrom = 'office@example.com', fldEmailSMTPAccount = 'office', fldEmailSMTPPassword = 'secret', fldEmailSMTPAuthenticationType = 1")
            Assert.True(Utility.SendEmail("client@example.com", "Statement", "Your statement is attached."))
            Assert.Equal(1, server.ReceivedEmailCount)
            Assert.Equal("Statement", server.ReceivedEmail(0).Headers("Subject"))
            ' The four-argument overload, with an empty second argument, must also deliver, which
            ' takes the count to 2.
            Assert.True(Utility.SendEmail("client@example.com", "", "Statement", "No copies."))
            Assert.Equal(2, server.ReceivedEmailCount)
        Finally
            server.Stop()
        End Try
        ' With send type 1 and the server stopped, the test expects one new file in the Outbox
        ' folder under the base directory instead.
        Db.Run("UPDATE tblMyCompanyInfo SET fldEmailSendType = 1")
        Dim outbox As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Outbox")
        ' The folder may not exist before the first send, so the baseline is then 0; after the
        ' send, GetFiles would throw if the folder were still missing.
        Dim before As Integer = If(IO.Directory.Exists(outbox), IO.Directory.GetFiles(outbox).Length, 0)
        Assert.True(Utility.SendEmail("client@example.com", "Reminder", "See you Monday."))
        Assert.Equal(before + 1, IO.Directory.GetFiles(outbox).Length)
    End Sub
    <Fact>
    Public Sub ExpensesAreLoadedByTimeCardAndByInvoice()
        Dim contactID As Integer = NewContactID()
        ' Rows are inserted directly: the expense hangs off the card, and the card carries the
        ' invoice's ID.
        Dim invoiceID As Integer = CInt(Db.Run("INSERT INTO tblInvoice (fldInvoiceContactID) VALUES (@c); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@c", contactID))
        Dim card As Integer = CInt(Db.Run("INSERT INTO tblTimeCard (fldTimeCardContactID, fldTimeCardInvoiceID, fldTimeCardExpense) VALUES (@c, @i, 1); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@c", contactID, "@i", invoiceID))
        Db.Run("INSERT INTO tblTimeCardExpenses (fldTCExpenseTimeCardID, fldTCExpenseDesc, fldTCExpenseAmount) VALUES (@t, 'Filing fee', 35.5)", "@t", card)
        ' ItemIDType selects what the first argument is. Here it is the card's ID; below it is the
        ' invoice's ID, which reaches the same expense through the card.
        Using em As New ExpenseLineItemManager(card, ExpenseLineItemManager.ItemIDType.TimeCard)
            Assert.Equal("Filing fee", em.Single().Description)
        End Using
        Using em As New ExpenseLineItemManager(invoiceID, ExpenseLineItemManager.ItemIDType.Invoice)
            Assert.Equal(35.5D, em.Single().Amount)
        End Using
    End Sub
    <Fact>
    Public Sub MileageIsLoadedByTimeCardAndByInvoice()
        Dim contactID As Integer = NewContactID()
        Dim invoiceID As Integer = CInt(Db.Run("INSERT INTO tblInvoice (fldInvoiceContactID) VALUES (@c); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@c", contactID))
        Dim card As Integer = CInt(Db.Run("INSERT INTO tblTimeCard (fldTimeCardContactID, fldTimeCardInvoiceID) VALUES (@c, @i); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@c", contactID, "@i", invoiceID))
        ' The total 42 is stored alongside the readings 100 and 142, so the assertion holds
        ' whether MileageTotal is read or computed as stop minus start.
        Db.Run("INSERT INTO tblTimeCardMileage (fldTCMileageTimeCardID, fldTCMileageStart, fldTCMileageStop, fldTCMileageTotal) VALUES (@t, 100, 142, 42)", "@t", card)
        Using mm As New MileageLineItemManager(card, MileageLineItemManager.ItemIDType.TimeCard)
            Assert.Equal(42, mm.Single().MileageTotal)
        End Using
        Using mm As New MileageLineItemManager(invoiceID, MileageLineItemManager.ItemIDType.Invoice)
            Assert.Equal(card, mm.Single().TimeCardID)
        End Using
    End Sub

    <Fact>
    Public Sub WorkCodeLineItemsAreSavedAtSummaryAndPartialDetail()
        Dim contactID As Integer = NewContactID()
        ' Two billable hours at rate 150 give the 300 billable dollars expected at each detail
        ' level.
        Dim card As Integer = CInt(Db.Run("INSERT INTO tblTimeCard (fldTimeCardContactID, fldTimeCardWorkCodeID, fldTimeCardTotalTime, fldTimeCardBillableTime, fldTimeCardBillableRate, fldTimeCardBillable, fldTimeCardDate) VALUES (@c, 9, 2, 2, 150, 1, '2026-03-02'); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@c", contactID))
        Using im As New InvoiceManager(contactID)
            Dim inv As Invoice = im.CreateNewInvoice(contactID)
            inv.InvoiceTimeCards.AddTimeCard(card)
            im.Save(inv)
            ' The invoice type is set after Save and before line items are written, and it applies
            ' to each pass of the loop.
            inv.InvoiceTypeNew = InvoiceManager.InvoiceType.WorkCode_Invoice
            For Each level In {InvoiceManager.InvoiceDetailLevel.Partial_Detail, InvoiceManager.InvoiceDetailLevel.Summary_Detail}
                inv.LevelOfDetail = level
                ' Partial detail runs first and then Summary on the same invoice; the count
                ' staying at 1 shows each call replaces the invoice's work-code rows rather than
                ' adding to them.
                inv.SaveInvoiceLineItems()
                Assert.Equal(1, Db.Run("SELECT COUNT(*) FROM tblInvoiceWorkCodeDescription WHERE fldIWCDInvoiceID = @i", "@i", inv.InvoiceID))
                Assert.Equal(300D, CDec(Db.Run("SELECT TotalBillableDollars FROM tblInvoiceWorkCodeDescription WHERE fldIWCDInvoiceID = @i", "@i", inv.InvoiceID)))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub InvoiceSettingsComeFromTheContactTheCompanyOrTheInvoice()
        Dim contactID As Integer = NewContactID()
        ' Each source below sets both flags opposite to the previous one, so a Get method that
        ' left either flag untouched would fail an assertion.
        Db.Run("UPDATE tblContacts SET fldInvoiceDefaultPrintAging = 1, fldInvoiceDefaultPrintHours = 0 WHERE fldContactID = @c", "@c", contactID)
        Dim settings As New InvoiceSettings()
        settings.GetDefaultSettingsForContact(contactID)
        Assert.True(settings.PrintAging)
        Assert.False(settings.PrintHours)
        Db.Run("UPDATE tblMyCompanyInfo SET fldInvoiceDefaultPrintHours = 1, fldInvoiceDefaultPrintAging = 0")
        settings.GetMyCompanyDefaultSettings()
        Assert.True(settings.PrintHours)
        Assert.False(settings.PrintAging)
        ' The invoice's own columns, inserted directly, are what GetSettingsForInvoice must
        ' return, overriding the company values just loaded.
        Dim invoiceID As Integer = CInt(Db.Run("INSERT INTO tblInvoice (fldInvoiceContactID, fldInvoicePrintAging, fldInvoiceDefaultPrintHours) VALUES (@c, 1, 0); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@c", contactID))
        settings.GetSettingsForInvoice(invoiceID)
        Assert.True(settings.PrintAging)
        Assert.False(settings.PrintHours)
    End Sub
End Class
