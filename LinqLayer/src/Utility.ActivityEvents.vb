' Keeps per-employee activity list entries in step with schedule entries and document reviews, and
' pushes completion or priority changes from an activity back to its call, to-do or schedule
' record. Both CreateActivityListEvent overloads look up an existing entry with GetEventID, load
' or create it through an ActivityManager, copy the source fields, derive the reminder day with
' GetReminderDate, save, then call RefreshActivityList. The reverse path picks a manager by
' EventTypeID, finds the source row whose ID equals the activity's ID, and saves it. The date
' lookups query tables by the same type numbers and fall back to stored activity values.
Imports System.Data.Linq

Partial Module Utility

    Public Sub CreateActivityListEvent(ByVal s As Schedule)
        Dim am As New ActivityManager(s.EmployeeID, True, Date.Now.Date)
        Dim t As Activity
        Dim update = False

        ' GetEventID yields 0 when no tblCurrentEvents row matches, so zero means no existing
        ' activity for this schedule and employee.
        Dim id As Integer = GetEventID(s.ScheduleID, SCHD_EVENT, s.EmployeeID)
        ' The Integer is converted to Boolean here, so any nonzero ID, negative included, counts
        ' as found.
        If id Then
            update = True
            t = am.GetActivity(id)
            ' The update flag is cleared here, so the new-item defaults below are applied to
            ' this freshly created activity.
            If t Is Nothing Then t = am.Create : update = False
        Else
            t = am.Create
        End If

        t.EmployeeID = s.EmployeeID
        t.EventTypeID = SCHD_EVENT
        t.EventDate = s.ScheduleDate
        t.EventTime = s.ScheduleTime
        t.CompanyName = GetCompanyName(s.ContactID)
        t.ContactID = s.ContactID
        t.Description = s.DisplayAs
        ' Every sync resets these two, so re-saving a schedule brings back an activity that was
        ' marked deleted.
        t.CompletedFromActivityList = False
        t.Deleted = False
        t.EventFrom = s.ContactName
        t.ID = s.ScheduleID
        t.Notes = s.Notes
        t.Priority = s.Priority
        ' Read, dismissed and done state is only initialised for new entries, so re-syncing keeps
        ' what the user already set on an existing one.
        If Not update Then
            t.Unread = True
            t.Dismissed = False
            t.Done = False
        End If
        ' This only ever sets Done; reopening a completed schedule does not clear Done on an
        ' existing activity.
        If s.Completed Then t.Done = True

        'Activity Tracking
        If s.ReminderTime <> NullDate Then
            ' ReminderTime only decides whether tracking is on; the day itself comes from unit and
            ' value, e.g. ScheduleDate 10 March, unit 3, value 2 gives 8 March. The trailing .Date
            ' drops the time, so minute or hour offsets only matter when they cross midnight.
            t.ActivityListOn = True
            t.ActivityListDate = GetReminderDate(s.ScheduleDate, s.ReminderUnit, s.ReminderValue).Date
            t.ActivityListUnit = s.ReminderUnit
            t.ActivityListValue = s.ReminderValue
        Else
            t.ActivityListOn = False
        End If

        'Pop Up Screen
        If s.Popup Then
            t.PopupOn = True
            t.PopupUnit = s.PopupUnit
            t.PopupValue = s.PopupValue
        Else
            t.PopupOn = False
        End If

        ' The list window is refiltered only after the save, so it shows the stored entry.
        am.Save(t)
        RefreshActivityList()
    End Sub

    Public Sub CreateActivityListEvent(ByVal dr As DocumentReview)
        Dim am As New ActivityManager(dr.EmployeeID, True, Date.Now.Date)
        Dim t As Activity
        Dim update = False

        Dim id As Integer = GetEventID(dr.DocumentReviewID, REVIEW_EVENT, dr.EmployeeID)
        If id Then
            update = True
            t = am.GetActivity(id)
            If t Is Nothing Then t = am.Create : update = False
        Else
            t = am.Create
        End If

        t.EmployeeID = dr.EmployeeID
        t.EventTypeID = REVIEW_EVENT
        t.EventDate = dr.ReviewDate
        ' Reviews carry no time, so EventTime gets NewDate.
        t.EventTime = NewDate
        t.CompanyName = GetCompanyName(GetDocumentReviewContactID(dr.DocumentID))
        t.ContactID = GetDocumentReviewContactID(dr.DocumentID)
        t.Description = dr.Subject
        t.CompletedFromActivityList = False
        t.Deleted = False
        ' Unlike the schedule overload, the sender shown is the contact's company, not a contact
        ' name.
        t.EventFrom = GetCompanyName(GetDocumentReviewContactID(dr.DocumentID))
        t.ID = dr.DocumentReviewID
        t.Notes = dr.Notes
        t.Priority = dr.Priority
        If Not update Then
            t.Unread = True
            t.Dismissed = False
            t.Done = False
        End If
        ' A completed review is also flagged deleted, whereas a completed schedule only becomes
        ' Done.
        If dr.Completed Then
            t.Done = True
            t.Deleted = True
        End If

        'Activity Tracking
        If dr.ActivityListOn Then
            ' Tracking follows the review's own ActivityListOn flag rather than a reminder time;
            ' the day is derived as in the schedule overload.
            t.ActivityListOn = True
            t.ActivityListDate = GetReminderDate(dr.ReviewDate, dr.ActivityListUnit, dr.ActivityListValue).Date
            t.ActivityListUnit = dr.ActivityListUnit
            t.ActivityListValue = dr.ActivityListValue
        Else
            t.ActivityListOn = False
        End If

        'Pop Up Screen
        If dr.PopupOn Then
            t.PopupOn = True
            t.PopupUnit = dr.PopupUnit
            t.PopupValue = dr.PopupValue
        Else
            t.PopupOn = False
        End If

        am.Save(t)
        RefreshActivityList()
    End Sub
    ''' <summary>
    ''' Marks the source record behind an activity as completed, stamping the current time and
    ''' GetEmployeeID, by scanning the rows the matching manager loads for the activity's contact.
    ''' </summary>
    Public Sub CompleteActivityListEvent(ByVal a As Activity)
        Select Case a.EventTypeID
            Case 1  'Call
                Using cm As New CallsManager(a.ContactID)
                    For Each c In cm
                        If c.CallID = a.ID Then
                            c.Completed = True
                            c.DateCompleted = Date.Now
                            c.CompletedStaffID = GetEmployeeID()
                            cm.Save(c)
                            Exit For
                        End If
                    Next
                End Using
            Case 2 'ToDo
                Using tm As New ToDoManager(a.ContactID)
                    For Each t In tm
                        If t.ToDoID = a.ID Then
                            t.Completed = True
                            t.CompletedDate = Date.Now
                            t.CompletedStaffID = GetEmployeeID()
                            tm.Save(t)
                            Exit For
                        End If
                    Next
                End Using
            Case 3  'meeting
                Using sm As New ScheduleManager(a.EmployeeID, a.ContactID)
                    ' There is no Exit For here, so every loaded schedule row is still checked
                    ' after a match.
                    For Each s In sm
                        If s.ScheduleID = a.ID Then
                            s.Completed = True
                            s.CompletedDate = Date.Now
                            s.CompletedStaffID = GetEmployeeID()
                            sm.Save(s)
                        End If
                    Next
                End Using
            ' Types 8, 4, 5, 17 and 13 only show a message box and save nothing; types not listed
            ' do nothing, and the list is refreshed in every case.
            Case 8
                MsgBox("not implemented")
            Case 4
                MsgBox("not implemented")
            Case 5 'projectmatterplannote
                MsgBox("not implemented")
            Case 17
                MsgBox("not implemented")
            Case 13 ' due date
                MsgBox("not implemented")
        End Select
        RefreshActivityList()
    End Sub

    ''' <summary>
    ''' Writes the new priority and a modified stamp to the source call, to-do or schedule using the
    ''' same ID scan as the completion path; the Activity itself is not changed and the list is not
    ''' refreshed here.
    ''' </summary>
    Public Sub UpdateActivityListEventPriority(ByVal a As Activity, ByVal priority As Integer)

        Select Case a.EventTypeID
            Case 1  'Call
                Using cm As New CallsManager(a.ContactID)
                    For Each c In cm
                        If c.CallID = a.ID Then
                            c.Priority = priority
                            c.ModifiedDate = Date.Now
                            c.ModifiedBy = GetEmployeeID()
                            cm.Save(c)
                            Exit For
                        End If
                    Next
                End Using
            Case 2 'ToDo
                Using tm As New ToDoManager(a.ContactID)
                    For Each t In tm
                        If t.ToDoID = a.ID Then
                            t.Priority = priority
                            t.ModifiedDate = Date.Now
                            t.ModifiedBy = GetEmployeeID()
                            tm.Save(t)
                            Exit For
                        End If
                    Next
                End Using
            Case 3  'meeting
                Using sm As New ScheduleManager(a.EmployeeID, a.ContactID)
                    For Each s In sm
                        If s.ScheduleID = a.ID Then
                            s.Priority = priority
                            s.ModifiedDate = Date.Now
                            s.ModifiedBy = GetEmployeeID()
                            sm.Save(s)
                        End If
                    Next
                End Using
        End Select

    End Sub
    ''' <summary>Refilters the activity list window, when one is shown.</summary>
    Public Sub RefreshActivityList()
        If ActivityForm IsNot Nothing Then ActivityForm.Filter()
    End Sub

    ''' <summary>
    ''' Adds the activity to a fresh ActivityManager and saves it; clearing a only drops the local
    ''' reference, the caller's object is untouched.
    ''' </summary>
    Public Sub UpdateActivityList(ByVal thisEvent As Activity)
        Dim m As New ActivityManager
        Dim a As Activity = thisEvent
        m.Add(thisEvent)
        m.Save(thisEvent)
        a = Nothing
    End Sub
    ''' <summary>
    ''' Counts back from EventDate by ReminderValue units: 1 minutes, 2 hours, 3 days, 4 weeks, 5
    ''' months. Any other unit returns EventDate unchanged. Example: unit 4, value 2 subtracts 14
    ''' days.
    ''' </summary>
    Public Function GetReminderDate(ByVal EventDate As Date, ByVal ReminderUnit As Integer, ByVal ReminderValue As Integer) As Date
        Dim rd As Date = EventDate

        Select Case ReminderUnit
            'Minutes
            Case 1
                rd = rd.AddMinutes(ReminderValue * -1)
            'Hours
            Case 2
                rd = rd.AddHours(ReminderValue * -1)
            'Days
            Case 3
                rd = rd.AddDays(ReminderValue * -1)
            'Weeks
            Case 4
                rd = rd.AddDays(ReminderValue * -7)
            'Months
            Case 5
                ' AddMonths clamps to the month's last day, so 31 March minus one month gives the
                ' end of February.
                rd = rd.AddMonths(ReminderValue * -1)
        End Select

        Return rd
    End Function

    ''' <summary>
    ''' Returns the fldEventID of the first tblCurrentEvents row matching source ID, event type and
    ''' employee, or 0 when none matches; with no ordering, which of several matches comes first is
    ''' up to the database.
    ''' </summary>
    Public Function GetEventID(ByVal ID As Integer, ByVal EventTypeID As Integer, ByVal EmployeeID As Integer) As Integer
        ' Nothing converts to 0 for an Integer, giving the not-found value.
        Dim r As Integer = Nothing
        Using db As New OfficeToolsDataContext(GetSQLConnectionString)

            Dim q = From x In db.tblCurrentEvents Where x.fldEmployeeID = EmployeeID And x.fldEventTypeID = EventTypeID And x.fldID = ID

            For Each c In q
                r = c.fldEventID
                Exit For
            Next

        End Using

        Return r
    End Function

    ''' <summary>
    ''' The date an activity is due: the call, to-do or appointment date, or the project's due
    ''' date; the activity's own date for other types.
    ''' </summary>
    Public Function GetEventDueDate(ByVal a As Activity) As Date
        ' Starts from the activity's own date so that types without a lookup, and rows whose date
        ' column is null, fall back to it.
        Dim r As Date = a.EventDate

        Using db As New OfficeToolsDataContext(GetSQLConnectionString)
            Select Case a.EventTypeID
                Case 1  'Call
                    For Each c In From x In db.tblCalls Where x.fldCallID = a.ID
                        ' nz swaps a null column for the current value; if several rows matched,
                        ' the last one read wins.
                        r = nz(c.fldCallDate, r)
                    Next
                Case 2 'ToDo
                    For Each c In From x In db.tblToDos Where x.fldToDoID = a.ID
                        r = nz(c.fldToDoDate, r)
                    Next
                Case 3  'Meeting
                    For Each c In From x In db.tblSchedules Where x.fldScheduleID = a.ID
                        r = nz(c.fldScheduleDate, r)
                    Next
                ' All project-related types share tblProjects, matched on the project ID.
                Case 4, 5, 6, 8, 11, 12, 14, 15, 16  'projects
                    For Each c In From x In db.tblProjects Where x.fldProjectID = a.ID
                        r = nz(c.fldProjectDueDate, r)
                    Next
            End Select
        End Using

        Return r
    End Function

    Public Function GetEventReceivedDate(ByVal a As Activity) As Date
        ' NullDate is what comes back for unlisted types and for types whose lookup finds no row.
        Dim r As Date = NullDate

        Using db As New OfficeToolsDataContext(GetSQLConnectionString)

            Select Case a.EventTypeID
                Case 1  'Call
                    Dim q = From x In db.tblCalls Where x.fldCallID = a.ID
                    For Each c In q
                        r = nz(c.fldCreatedDate, c.fldCallDate)
                    Next
                Case 2 'ToDo
                    Dim q = From x In db.tblToDos Where x.fldToDoID = a.ID
                    For Each c In q
                        r = nz(c.fldCreatedDate, c.fldToDoDate)
                    Next
                Case 3  'Meeting
                    Dim q = From x In db.tblSchedules Where x.fldScheduleID = a.ID
                    For Each c In q
                        r = nz(c.fldCreatedDate, c.fldScheduleDate)
                    Next
                Case 4, 5, 6, 8, 11, 12, 14, 15, 16  'Matter, ProjectMatterPlanNote, MatterPlanNote, Project, Expense, Timeslip, MatterReview, Quotation, DeskTopNote
                    Dim q = From x In db.tblProjects Where x.fldProjectID = a.ID
                    For Each c In q
                        ' Tries the received date, then the created date, then the created
                        ' date-time, and uses NullDate if all are null.
                        r = nz(c.fldProjectReceivedDate, nz(c.fldCreatedDate, nz(c.fldCreatedDateTime, NullDate)))
                    Next
                Case 7  'Notes
                    Dim q = From x In db.tblNotes Where x.fldNoteID = a.ID
                    For Each c In q
                        r = nz(c.fldCreatedDate, c.fldNoteDate)
                    Next
                ' VB cases do not fall through, so type 9 runs this empty branch and returns
                ' NullDate; only type 10 returns the activity's date.
                Case 9 'Phone
                Case 10  'Diary
                    Return a.EventDate

                ' Type 13 likewise matches an empty branch and yields NullDate.
                Case 13 'Due Date
                Case REVIEW_EVENT
                    Dim q = From x In db.tblDocumentReviews Where x.fldDocumentReviewID = a.ID
                    For Each c In q
                        ' Reviews fall back straight to NullDate, not to any other stored date.
                        r = nz(c.fldDate, NullDate)
                    Next
            End Select

        End Using

        Return r
    End Function

End Module
