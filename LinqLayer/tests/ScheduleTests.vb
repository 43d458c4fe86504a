''' <summary>
''' Saves appointments, calls, to-dos and document reviews and follows each to the activity-list
''' entry that Utility.GetEventID finds from the item's ID, a kind (3 appointment, 1 call, 2 to-do,
''' REVIEW_EVENT for reviews) and 1. Completing an entry marks its appointment completed and the
''' entry done, a new entry priority is written to the call, and a call's reminder and completion
''' reach its entry. Open-only managers must each find the one open item just saved. An activity's
''' reminder counts back from the event date, two units of kind 3 giving two days earlier, until a
''' set reminder replaces it.
''' </summary>
Public Class ScheduleTests
    Private Shared Function NewContactID() As Integer
        Return CInt(Db.Run("INSERT INTO tblContacts (fldCompanyName, fldCurrent) VALUES (@n, 1); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@n", Unique("Client")))
    End Function

    <Fact>
    Public Sub AnAppointmentIsSavedWithItsActivityListEntryWhichCompletesTheAppointment()
        Dim contactID As Integer = NewContactID()
        Dim id As Integer
        Using sm As New ScheduleManager(1, contactID)
            Dim s As Schedule = sm.AddNew()
            s.EmployeeID = 1
            s.ContactID = contactID
            s.ScheduleDate = Date.Today.AddDays(2)
            s.Notes = "Year-end review"
            s.Popup = True
            sm.Save(s)
            id = s.ScheduleID
        End Using
        Assert.NotEqual(0, id)
        Dim eventID As Integer = Utility.GetEventID(id, 3, 1)
        Assert.NotEqual(0, eventID)
        Using am As New ActivityManager()
            Dim a As Activity = am.GetActivity(eventID)
            Assert.Equal(contactID, a.ContactID)
            Utility.CompleteActivityListEvent(a)
        End Using
        Assert.Equal(True, Db.Run("SELECT fldScheduleCompleted FROM tblSchedule WHERE fldScheduleID = @s", "@s", id))
        Assert.Equal(True, Db.Run("SELECT fldDone FROM tblCurrentEvents WHERE fldEventID = @e", "@e", eventID))
    End Sub

    <Fact>
    Public Sub OpenOnlyListsFindANewlySavedOpenItem()
        Dim contactID As Integer = NewContactID()
        Using cm As New CallsManager(contactID)
            Dim c As Calls = cm.AddNew()
            c.ContactID = contactID
            c.Subject = "Open call"
            cm.Save(c)
        End Using
        Using tm As New ToDoManager(contactID)
            Dim t As ToDo = tm.AddNew()
            t.ContactID = contactID
            t.Subject = "Open to-do"
            tm.Save(t)
        End Using
        Using sm As New ScheduleManager(1, contactID)
            Dim s As Schedule = sm.AddNew()
            s.ContactID = contactID
            s.ScheduleDate = Date.Today
            sm.Save(s)
        End Using
        Using tm As New TimeCardManager(1, Date.Today)
            Dim tc As TimeCard = tm.AddNew()
            tc.ContactID = contactID
            tc.WorkCodeID = 9
            tc.Billable = True
            tm.Save(tc)
        End Using
        Using cm As New CallsManager(contactID, False)
            Assert.Single(cm)
        End Using
        Using tm As New ToDoManager(contactID, False)
            Assert.Single(tm)
        End Using
        Using sm As New ScheduleManager(contactID, False)
            Assert.Single(sm)
        End Using
        Using tm As New TimeCardManager(contactID, TimeCardManager.InvoicedType.Not_Invoiced)
            Assert.Single(tm)
        End Using
    End Sub

    <Fact>
    Public Sub TheReminderCountsItsUnitsBackFromTheEventAndAssignedDatesAreKept()
        Using am As New ActivityManager()
            Dim a As Activity = am.Create()
            a.EventDate = New Date(2026, 3, 31, 10, 0, 0)
            a.PopupOn = True
            a.PopupUnit = 3
            a.PopupValue = 2
            Assert.Equal(New Date(2026, 3, 29, 10, 0, 0), a.ReminderDate)
            a.ReminderDate = New Date(2026, 3, 30, 9, 45, 0)
            a.ActivityListOn = 1
            a.ActivityListDate = New Date(2026, 3, 28)
            Assert.Equal(New Date(2026, 3, 30, 9, 45, 0), a.ReminderDate)
            Assert.Equal(New Date(2026, 3, 28), a.ActivityListDate)
        End Using
    End Sub

    <Fact>
    Public Sub ANewTimeMovesTheAppointmentsBeginWithinItsDay()
        Using sm As New ScheduleManager(1, NewContactID())
            Dim s As Schedule = sm.AddNew()
            s.ScheduleBegin = New Date(2026, 5, 4, 9, 0, 0)
            s.TimeString = "2:30 PM"
            Assert.Equal(New Date(2026, 5, 4, 14, 30, 0), s.ScheduleBegin)
        End Using
    End Sub

    <Fact>
    Public Sub AnAppointmentListsItsOwnContactsAlternates()
        Dim contactID As Integer = NewContactID()
        Db.Run("INSERT INTO tblAltContacts (fldContactID, fldFirstName) VALUES (@c, 'Alternate')", "@c", contactID)
        Using sm As New ScheduleManager(1, contactID)
            Dim s As Schedule = sm.AddNew()
            s.ContactID = contactID
            Assert.Equal("Alternate", s.GetAltContactList().Single().FirstName)
        End Using
    End Sub

    <Fact>
    Public Sub CallsAndToDosAreSavedOnTheActivityListAndDeleted()
        Dim contactID As Integer = NewContactID()
        Using cm As New CallsManager(contactID)
            Dim c As Calls = cm.AddNew()
            c.ContactID = contactID
            c.CallFor = 1
            c.CallDate = Date.Today
            c.Subject = "Call back about invoice"
            c.Popup = True
            c.ReminderDateTime = Date.Today.AddHours(9)
            cm.Save(c)
            Assert.NotEqual(0, c.CallID)
            Dim eventID As Integer = Utility.GetEventID(c.CallID, 1, 1)
            Assert.NotEqual(0, eventID)
            Assert.Equal(Date.Today.AddHours(9), Db.Run("SELECT fldReminderDate FROM tblCurrentEvents WHERE fldEventID = @e", "@e", eventID))
            c.Completed = True
            cm.Save(c)
            Assert.Equal(True, Db.Run("SELECT fldDone FROM tblCurrentEvents WHERE fldEventID = @e", "@e", eventID))
            cm.Delete(c)
        End Using
        Assert.Equal(0, Db.Run("SELECT COUNT(*) FROM tblCalls WHERE fldContactID = @c", "@c", contactID))
        Using tm As New ToDoManager(contactID)
            Dim t As ToDo = tm.AddNew()
            t.ContactID = contactID
            t.EmployeeID = 1
            t.ToDoDate = Date.Today
            t.Subject = "Send engagement letter"
            t.Popup = True
            t.ReminderDateTime = Date.Now
            tm.Save(t)
            Assert.NotEqual(0, Utility.GetEventID(t.ToDoID, 2, 1))
        End Using
        Using tm As New ToDoManager(contactID, True)
            Assert.Equal("Send engagement letter", tm(0).Subject)
        End Using
    End Sub

    <Fact>
    Public Sub ADocumentReviewIsSavedWithItsActivityListEntry()
        Dim docID As Integer = CInt(Db.Run("INSERT INTO tblDocuments (fldDocumentCompanyID, fldDocumentFileName) VALUES (@c, 'Engagement'); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@c", NewContactID()))
        Dim rm As New DocumentReviewManager(docID)
        Dim r As DocumentReview = rm.AddNew()
        r.DocumentID = docID
        r.EmployeeID = 1
        r.ReviewDate = Date.Today
        r.Subject = "Check the signature"
        r.HasChanged = True
        rm.Save(r)
        Dim reviewID As Integer = r.DocumentReviewID
        Using am As New ActivityManager()
            Assert.Equal("Check the signature", am.GetActivity(Utility.GetEventID(reviewID, Utility.REVIEW_EVENT, 1)).Description)
        End Using
    End Sub

    <Fact>
    Public Sub AnEntrysNewPriorityIsGivenToItsCall()
        Dim contactID As Integer = NewContactID()
        Dim callID As Integer
        Using cm As New CallsManager(contactID)
            Dim c As Calls = cm.AddNew()
            c.ContactID = contactID
            c.CallFor = 1
            c.Popup = True
            c.ReminderDateTime = Date.Now
            cm.Save(c)
            callID = c.CallID
        End Using
        Using am As New ActivityManager()
            Utility.UpdateActivityListEventPriority(am.GetActivity(Utility.GetEventID(callID, 1, 1)), 3)
        End Using
        Assert.Equal(3, Db.Run("SELECT fldPriority FROM tblCalls WHERE fldCallID = @c", "@c", callID))
    End Sub

    <Fact>
    Public Sub TheActivityListSortsTheEmployeesOpenEvents()
        Dim tag As String = Unique("Act")
        Using am As New ActivityManager()
            For Each desc In {"B", "A", "C"}
                Dim a As Activity = am.Create()
                a.EmployeeID = 1
                a.Description = tag & desc
                a.EventDate = Date.Today
                am.Save(a)
            Next
        End Using
        Using am As New ActivityManager(1, ActivityManager.OrderBy.Description, False, False)
            Assert.Equal({tag & "A", tag & "B", tag & "C"}, am.Where(Function(a) a.Description.StartsWith(tag)).Select(Function(a) a.Description).ToArray())
        End Using
    End Sub
End Class
