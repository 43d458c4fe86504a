' Wraps one tblSchedule row and exposes its columns as typed properties, adding display strings
' built from several of them. Every setter in the Properties region writes straight into the
' wrapped row and raises HasChanged. The setters for the schedule date and time, completion and
' reminder columns also raise ReminderNeedsUpdated. Date and time setters split a DateTime into a
' date column and a time-only column pinned to a fixed base date, so the pairs must be kept in
' step. Company names and staff initials are looked up through Utility on every read, and nothing
' in the class clears either flag except its own setter.
Imports System.Data.Linq
Public Class Schedule
    Implements IDisposable
    ''' <summary>
    ''' The wrapped row that every data property reads and writes. It must be non-Nothing before any
    ''' of them is used. The parameterless constructor supplies a new one, and Dispose sets it back
    ''' to Nothing.
    ''' </summary>
    Private _ScheduleTable As tblSchedule
    ''' <summary>
    ''' Set to True by every setter in the Properties region, even when the value written equals the
    ''' stored one. Nothing in the class sets it back to False except its own property setter.
    ''' </summary>
    Private _HasChanged = False
    ''' <summary>
    ''' Set to True only by the ScheduleDate, ScheduleTime, Completed, ReminderOn, ReminderUnit,
    ''' ReminderValue and ReminderTime setters. The TimeString setter also sets it, because it goes
    ''' through ScheduleTime.
    ''' </summary>
    Private _ReminderNeedsUpdated = False

    ''' <summary>
    ''' Swapping in a different row does not touch HasChanged or ReminderNeedsUpdated, so flags
    ''' raised for the previous row carry over to the new one.
    ''' </summary>
    Property ScheduleTable() As tblSchedule
        Get
            Return _ScheduleTable
        End Get
        Set(ByVal value As tblSchedule)
            _ScheduleTable = value
        End Set
    End Property
    ''' <summary>
    ''' Starts with a new empty row, with both change flags False.
    ''' </summary>
    Sub New()
        ScheduleTable = New tblSchedule
    End Sub
    ''' <summary>
    ''' Wraps the row passed in. Both flags start False whatever that row holds, so edits made to
    ''' the row before wrapping are not counted as changes.
    ''' </summary>
    Sub New(ByVal schedTable As tblSchedule)
        ScheduleTable = schedTable
    End Sub
    Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
        Set(ByVal value As Boolean)
            _HasChanged = value
        End Set
    End Property
    Property ReminderNeedsUpdated() As Boolean
        Get
            Return _ReminderNeedsUpdated
        End Get
        Set(value As Boolean)
            _ReminderNeedsUpdated = value
        End Set
    End Property
    ''' <summary>
    ''' Looked up from the current ContactID on each read, not cached, so changing ContactID changes
    ''' the name returned next time.
    ''' </summary>
    Public ReadOnly Property CompanyName() As String
        Get
            Return Utility.GetCompanyName(ContactID)
        End Get
    End Property
    Public ReadOnly Property CompanyPrintAs() As String
        Get
            Return Utility.GetPrintAs(ContactID)
        End Get
    End Property
    ''' <summary>
    ''' Builds a label from at most one status tag, then an optional company prefix, then DisplayAs,
    ''' then optional notes. Completed outranks Cancelled, which outranks Confirmed, so a row that
    ''' is both completed and cancelled shows only "(Completed) ". Example: company "Acme",
    ''' DisplayAs "Review", Notes "bring files", Confirmed only gives "(Confirmed) Acme - Review ::
    ''' bring files".
    ''' </summary>
    Public ReadOnly Property ScheduleDisplayAs() As String
        Get
            Dim retVal As String = ""
            If Completed Then
                retVal += "(Completed) "
            ElseIf Cancelled Then
                retVal += "(Cancelled) "
            ElseIf Confirmed Then
                retVal += "(Confirmed) "
            End If
            ' The length test comes first because Substring(0, n) throws when the string is
            ' shorter than n, so a short DisplayAs always gets the prefix. With company "Acme",
            ' DisplayAs "Acme Audit" starts with "Acme" and gets no prefix, while "Audit" gets
            ' "Acme - Audit". An empty company name gives Substring(0, 0) = "", so nothing is
            ' prefixed. Each mention of CompanyName repeats its lookup.
            If DisplayAs.Length < CompanyName.Length Then
                retVal += CompanyName & " - "
            ElseIf DisplayAs.Substring(0, CompanyName.Length) <> CompanyName Then
                retVal += CompanyName & " - "
            End If
            retVal += DisplayAs

            ' A separator and the notes are appended only when Notes is non-empty, so a schedule
            ' without notes ends with DisplayAs itself.
            If Notes <> "" Then
                retVal += " :: " & Notes
            End If
            Return retVal
        End Get
    End Property

#Region "Properties"
    ''' <summary>
    ''' Each getter in this region passes its column and a fallback (0, "", False or
    ''' Utility.NullDate) to Utility.nz. Each setter writes the column as given and raises
    ''' HasChanged, plus any extra steps noted below.
    ''' </summary>
    Public Property ScheduleID() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleID, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldScheduleID = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ContactID() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleContactID, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldScheduleContactID = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property EmployeeID() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleEmployeeID, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldScheduleEmployeeID = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ContactName() As String
        Get
            Return Utility.nz(ScheduleTable.fldScheduleContactName, "")
        End Get
        Set(ByVal value As String)
            ScheduleTable.fldScheduleContactName = value
            Me.HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' The getter returns only the date column. The setter splits the value: its date part, at
    ''' midnight, goes to fldScheduleDate, and its time of day goes to fldScheduleTime on the fixed
    ''' base date. Example: a value at 2:30 PM stores that day at midnight and the base date at 2:30
    ''' PM. The time passes through ToShortTimeString, so it keeps only what the current short time
    ''' pattern shows, usually hours and minutes without seconds.
    ''' </summary>
    Public Property ScheduleDate() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldScheduleDate, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldScheduleDate = value.Date
            ScheduleTable.fldScheduleTime = CDate("12/30/1899 " & value.ToShortTimeString)
            ReminderNeedsUpdated = True
            Me.HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Rewrites only the time column and leaves fldScheduleDate unchanged. The value read back is
    ''' always on the base date, so a full moment needs ScheduleDate.Date plus
    ''' ScheduleTime.TimeOfDay.
    ''' </summary>
    Public Property ScheduleTime() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldScheduleTime, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldScheduleTime = CDate("12/30/1899 " & value.ToShortTimeString)
            ReminderNeedsUpdated = True
            Me.HasChanged = True
        End Set
    End Property
    Public Property Notes() As String
        Get
            Return Utility.nz(ScheduleTable.fldScheduleNotes, "")
        End Get
        Set(ByVal value As String)
            ScheduleTable.fldScheduleNotes = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property Duration() As String
        Get
            Return Utility.nz(ScheduleTable.fldScheduleDuration, 0)
        End Get
        Set(ByVal value As String)
            ScheduleTable.fldScheduleDuration = value
            Me.HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Raises ReminderNeedsUpdated as well as HasChanged. CompletedDate, CompletedTime and
    ''' CompletedStaffID are not filled in here and must be set separately.
    ''' </summary>
    Public Property Completed() As Boolean
        Get
            Return Utility.nz(ScheduleTable.fldScheduleCompleted, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.fldScheduleCompleted = value
            ReminderNeedsUpdated = True
            Me.HasChanged = True
        End Set
    End Property
    Public Property ReminderOn() As Boolean
        Get
            Return Utility.nz(ScheduleTable.fldScheduleReminderOn, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.fldScheduleReminderOn = value

            ReminderNeedsUpdated = True
            Me.HasChanged = True
        End Set
    End Property
    Public Property ReminderUnit() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleReminderUnit, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldScheduleReminderUnit = value
            ReminderNeedsUpdated = True
            Me.HasChanged = True
        End Set
    End Property
    Public Property ReminderValue() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleReminderValue, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldScheduleReminderValue = value

            ReminderNeedsUpdated = True
            Me.HasChanged = True
        End Set
    End Property
    Public Property Results() As String
        Get
            Return Utility.nz(ScheduleTable.fldScheduleResults, "")
        End Get
        Set(ByVal value As String)
            ScheduleTable.fldScheduleResults = value
            Me.HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Stored exactly as given, with no split into date and time and no link to the Completed flag.
    ''' </summary>
    Public Property CompletedDate() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldScheduleCompletedDate, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldScheduleCompletedDate = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property DurationHr() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleDurationHr, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldScheduleDurationHr = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property DurationMin() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleDurationMin, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldScheduleDurationMin = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ProjectID() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleProjectID, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldScheduleProjectID = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property Position() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldSchedulePosition, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldSchedulePosition = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property Conflict() As Boolean
        Get
            Return Utility.nz(ScheduleTable.fldScheduleConflict, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.fldScheduleConflict = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property Popup() As Boolean
        Get
            Return Utility.nz(ScheduleTable.fldSchedulePopup, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.fldSchedulePopup = value
            Me.HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Stored as the full value given, not split like ScheduleDate, and raises
    ''' ReminderNeedsUpdated.
    ''' </summary>
    Public Property ReminderTime() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldScheduleReminderTime, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldScheduleReminderTime = value

            ReminderNeedsUpdated = True
            Me.HasChanged = True
        End Set
    End Property
    Public Property Maker() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleMaker, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldScheduleMaker = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property HistoryID() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldHistoryID, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldHistoryID = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property SentToTimeCard() As Boolean
        Get
            Return Utility.nz(ScheduleTable.fldSentToTimeCard, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.fldSentToTimeCard = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property PrintClientReminder() As Boolean
        Get
            Return Utility.nz(ScheduleTable.fldPrintClientReminder, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.fldPrintClientReminder = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property Recur() As Boolean
        Get
            Return Utility.nz(ScheduleTable.fldScheduleRecur, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.fldScheduleRecur = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property Personal() As Boolean
        Get
            Return Utility.nz(ScheduleTable.fldSchedulePersonal, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.fldSchedulePersonal = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ScheduleMultipleID() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleMultipleID, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldScheduleMultipleID = value
            Me.HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' CreatedDate and CreatedTime are separate columns with no code keeping them in step; each
    ''' setter stores its value unchanged.
    ''' </summary>
    Public Property CreatedDate() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldCreatedDate, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldCreatedDate = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property IsArchived() As Boolean
        Get
            Return Utility.nz(ScheduleTable.IsArchived, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.IsArchived = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property IsDeleted() As Boolean
        Get
            Return Utility.nz(ScheduleTable.IsDeleted, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.IsDeleted = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property IsDirty() As Boolean
        Get
            Return Utility.nz(ScheduleTable.IsDirty, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.IsDirty = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property IsNew() As Boolean
        Get
            Return Utility.nz(ScheduleTable.IsNew, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.IsNew = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property IsPrivate() As Boolean
        Get
            Return Utility.nz(ScheduleTable.IsPrivate, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.IsPrivate = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property UniqueID() As Integer
        Get
            Return Utility.nz(ScheduleTable.UniqueID, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.UniqueID = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ActualHours() As Double
        Get
            Return Utility.nz(ScheduleTable.fldActualHours, 0)
        End Get
        Set(ByVal value As Double)
            ScheduleTable.fldActualHours = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property BudgetHours() As Double
        Get
            Return Utility.nz(ScheduleTable.fldBudgetHours, 0)
        End Get
        Set(ByVal value As Double)
            ScheduleTable.fldBudgetHours = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ActualMin() As Double
        Get
            Return Utility.nz(ScheduleTable.fldActualMin, 0)
        End Get
        Set(ByVal value As Double)
            ScheduleTable.fldActualMin = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property CreatedTime() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldCreatedTime, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldCreatedTime = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property CompletedTime() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldCompletedTime, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldCompletedTime = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property StartTime() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldStartTime, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldStartTime = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property StopTime() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldStopTime, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldStopTime = value
            Me.HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Values longer than 60 characters keep only their first 60. For example, a 75-character title
    ''' loses its last 15. The value must not be Nothing, because its Length is read before anything
    ''' is stored.
    ''' </summary>
    Public Property DisplayAs() As String
        Get
            Return Utility.nz(ScheduleTable.fldDisplayAs, "")
        End Get
        Set(ByVal value As String)
            If value.Length <= 60 Then
                ScheduleTable.fldDisplayAs = value
            Else
                ScheduleTable.fldDisplayAs = value.Substring(0, 60)
            End If
            Me.HasChanged = True
        End Set
    End Property
    Public Property PhoneNumber() As String
        Get
            Return Utility.nz(ScheduleTable.fldSchedulePhoneNumber, "")
        End Get
        Set(ByVal value As String)
            ScheduleTable.fldSchedulePhoneNumber = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ConfirmationCall() As Boolean
        Get
            Return Utility.nz(ScheduleTable.fldConfirmationCall, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.fldConfirmationCall = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ScheduleTypeDesc() As String
        Get
            Return Utility.nz(ScheduleTable.fldScheduleTypeDesc, "")
        End Get
        Set(ByVal value As String)
            ScheduleTable.fldScheduleTypeDesc = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ScheduleTypeColor() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleTypeColor, 0)
        End Get
        Set(value As Integer)
            ScheduleTable.fldScheduleTypeColor = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ScheduleTypeID() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleTypeID, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldScheduleTypeID = value
            Me.HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Setting Confirmed does not set ConfirmedDate, ConfirmedBy, ConfirmedDateTime or
    ''' ConfirmedStaffID, and unlike Completed it leaves ReminderNeedsUpdated alone.
    ''' </summary>
    Public Property Confirmed() As Boolean
        Get
            Return Utility.nz(ScheduleTable.fldScheduleConfirmed, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.fldScheduleConfirmed = value
            Me.HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Setting Cancelled leaves CancelledDate, CancelledBy and ReminderNeedsUpdated untouched.
    ''' </summary>
    Public Property Cancelled() As Boolean
        Get
            Return Utility.nz(ScheduleTable.fldScheduleCancelled, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.fldScheduleCancelled = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property EditedStaffID() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleEditedStaffID, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldScheduleEditedStaffID = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ConfirmedStaffID() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleConfirmedStaffID, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldScheduleConfirmedStaffID = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ConfirmedDateTime() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldScheduleConfirmedDateTime, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldScheduleConfirmedDateTime = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property CompletedStaffID() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleCompletedStaffID, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldScheduleCompletedStaffID = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ModifiedDate() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldModifiedDate, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldModifiedDate = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ModifiedBy() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldModifiedBy, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldModifiedBy = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ConfirmedDate() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldConfirmedDate, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldConfirmedDate = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ConfirmedBy() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldConfirmedBy, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldConfirmedBy = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property CancelledDate() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldCancelledDate, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldCancelledDate = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property CancelledBy() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldCancelledby, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldCancelledby = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property WorkCodeID() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldWorkCodeID, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldWorkCodeID = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property StatusCodeID() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldStatusCodeID, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldStatusCodeID = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property Location() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldLocation, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldLocation = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property Arrival() As Boolean
        Get
            Return Utility.nz(ScheduleTable.fldArrival, 0)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.fldArrival = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ArrivalTime() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldArrivalTime, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldArrivalTime = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ScheduleRepeatID() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleRepeatID, 0)
        End Get
        Set(value As Integer)
            ScheduleTable.fldScheduleRepeatID = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property Selector() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldSelector, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldSelector = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ErrorDescription() As String
        Get
            Return Utility.nz(ScheduleTable.fldErrorDescription, "")
        End Get
        Set(ByVal value As String)
            ScheduleTable.fldErrorDescription = value
            Me.HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Unlike ScheduleDate, the full value, time included, goes into fldScheduleBegin, and its time
    ''' is also copied to fldScheduleBeginTime on the base date. After a write here both columns
    ''' agree on the time.
    ''' </summary>
    Public Property ScheduleBegin() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldScheduleBegin, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldScheduleBegin = value
            ScheduleTable.fldScheduleBeginTime = CDate("12/30/1899 " & value.ToShortTimeString)
            Me.HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Mirrors ScheduleBegin: the full value goes to fldScheduleEnd, and a copy of its time goes to
    ''' fldScheduleEndTime.
    ''' </summary>
    Public Property ScheduleEnd() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldScheduleEnd, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldScheduleEnd = value
            ScheduleTable.fldScheduleEndTime = CDate("12/30/1899 " & value.ToShortTimeString)
            Me.HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Rewrites only the time column, so the time inside fldScheduleBegin can drift from it. The
    ''' TimeString setter updates both for that reason.
    ''' </summary>
    Public Property ScheduleBeginTime() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldScheduleBeginTime, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldScheduleBeginTime = CDate("12/30/1899 " & value.ToShortTimeString)
            Me.HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Like ScheduleBeginTime, this leaves the time held inside fldScheduleEnd as it was.
    ''' </summary>
    Public Property ScheduleEndTime() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldScheduleEndTime, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldScheduleEndTime = CDate("12/30/1899 " & value.ToShortTimeString)
            Me.HasChanged = True
        End Set
    End Property
    Public Property DayOfWeek() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldScheduleDayOfWeek, 0)
        End Get
        Set(value As Integer)
            ScheduleTable.fldScheduleDayOfWeek = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property ProjectSessionID() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldProjectSessionID, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldProjectSessionID = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property Audit() As String
        Get
            Return Utility.nz(ScheduleTable.fldAudit, "")
        End Get
        Set(ByVal value As String)
            ScheduleTable.fldAudit = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property SendEmailReminder() As Boolean
        Get
            Return Utility.nz(ScheduleTable.fldSendEmailReminder, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.fldSendEmailReminder = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property PopupValue() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldSchedulePopupValue, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldSchedulePopupValue = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property PopupUnit() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldSchedulePopupUnit, 0)
        End Get
        Set(ByVal value As Integer)
            ScheduleTable.fldSchedulePopupUnit = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property OutlookEntryID() As String
        Get
            Return Utility.nz(ScheduleTable.fldOutlookEntryID, "")
        End Get
        Set(value As String)
            ScheduleTable.fldOutlookEntryID = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property Priority() As Integer
        Get
            Return Utility.nz(ScheduleTable.fldPriority, 0)
        End Get
        Set(value As Integer)
            ScheduleTable.fldPriority = value
            Me.HasChanged = True
        End Set
    End Property

    Public Property OutlookDirty() As Boolean
        Get
            Return Utility.nz(ScheduleTable.fldOutlookDirty, False)
        End Get
        Set(ByVal value As Boolean)
            ScheduleTable.fldOutlookDirty = value
            Me.HasChanged = True
        End Set
    End Property
    Public Property OutlookLastModified() As DateTime
        Get
            Return Utility.nz(ScheduleTable.fldOutlookLastModified, Utility.NullDate)
        End Get
        Set(value As DateTime)
            ScheduleTable.fldOutlookLastModified = value
            Me.HasChanged = True
        End Set
    End Property
#End Region
#Region "ReadOnlyProps"
    ''' <summary>
    ''' Returns an empty string rather than a formatted sentinel time when the column reads as
    ''' Utility.NullDate, so unset times show blank.
    ''' </summary>
    Public ReadOnly Property StartTimeString() As String
        Get
            If StartTime = Utility.NullDate Then Return ""
            Return StartTime.ToShortTimeString
        End Get
    End Property
    Public ReadOnly Property StopTimeString() As String
        Get
            If StopTime = Utility.NullDate Then Return ""
            Return StopTime.ToShortTimeString
        End Get
    End Property
    ''' <summary>
    ''' The getter reads the time-only column, so it reflects the last write through ScheduleTime,
    ''' ScheduleDate or this setter.
    ''' </summary>
    Public Property TimeString() As String
        Get
            If ScheduleTime = Utility.NullDate Then Return ""
            Return ScheduleTime.ToShortTimeString
        End Get
        Set(ByVal value As String)
            ' The setter starts t on the base date at midnight and hands it to
            ' Utility.ValidateTime with the text. Whatever t holds afterwards is written, in
            ' order, to ScheduleTime (which raises ReminderNeedsUpdated), ScheduleBeginTime, and
            ' the time part of ScheduleBegin.
            Try
                Dim t As DateTime = New DateTime(1899, 12, 30)
                Utility.ValidateTime(value, t, Nothing)
                Me.ScheduleTime = t
                Me.ScheduleBeginTime = t
                Try
                    ' Keeps ScheduleBegin's date and replaces only its time of day. Any failure
                    ' here is swallowed, so the two time columns already written stay set.
                    Me.ScheduleBegin = Me.ScheduleBegin.Date.Add(t.TimeOfDay)

                Catch ex As Exception
                End Try
            Catch ex As Exception
                ' Any failure from validation or the first two writes is shown in a message box
                ' and not rethrown. Writes that finished before the failure remain; if validation
                ' itself fails, nothing is stored.
                MsgBox(ex.Message)
            End Try
        End Set
    End Property
#Region "For Advanced Table"
    ''' <summary>
    ''' Blank for an unset created date, otherwise the date in the current short date format.
    ''' </summary>
    Public ReadOnly Property CreatedDateString() As String
        Get
            If CreatedDate = Utility.NullDate Then Return ""
            Return CreatedDate.ToShortDateString
        End Get
    End Property
    ''' <summary>
    ''' Treats Maker as the staff ID whose initials are shown. ModifiedByString does the same with
    ''' ModifiedBy.
    ''' </summary>
    Public ReadOnly Property CreatedByString() As String
        Get
            Return Utility.GetStaffInitials(Maker)
        End Get
    End Property
    Public ReadOnly Property ModifiedDateString() As String
        Get
            If ModifiedDate = Utility.NullDate Then Return ""
            Return ModifiedDate.ToShortDateString
        End Get
    End Property
    Public ReadOnly Property ModifiedByString() As String
        Get
            Return Utility.GetStaffInitials(ModifiedBy)
        End Get
    End Property
#End Region

#End Region
#Region "Methods"
    ''' <summary>
    ''' Returns the alternate contacts of the schedule's contact. When ContactID is 0,
    ''' or nothing is found, it returns a new empty list, not Nothing.
    ''' </summary>
    Public Function GetAltContactList() As List(Of AltContact)
        If Utility.nz(Me.ContactID, 0) = 0 Then Return New List(Of AltContact)
        ' Looks up the contact by its ID through ContactManager.
        Dim CM As New ContactManager(Me.ContactID, ContactManager.ID_Type.ContactID, -1)
        ' When several contacts match, only the first one's alternate contacts are returned.
        If CM.Count > 0 Then
            Return CM(0).AltContacts
        Else
            Return New List(Of AltContact)
        End If
    End Function
#End Region
#Region "IDisposable Support"
    ''' <summary>
    ''' Guards Dispose so the row reference is cleared only on the first call.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The disposing argument is not consulted, so both disposal paths only drop the row
        ' reference. The flag is set after the check, so later calls do nothing.
        If Not Me.disposedValue Then
            Me.ScheduleTable = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' Tells the runtime not to run a finalizer for this instance, since disposal has already
        ' happened.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
