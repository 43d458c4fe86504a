' Wraps one tblCurrentEvent entity as an Activity and exposes each of its columns as a typed
' property: getters pass the field to nz together with a per-property fallback, and setters write
' straight to the field. The entity is either passed in by the caller or created by the
' parameterless constructor. The deleted flag, the popup switch, value and unit, and the
' activity-list switch, value and unit live only in private fields of this object, not in the
' entity. EventDate, PopupValue and PopupUnit share the reminder state: setting any one of them
' recomputes the entity's reminder date from all three. Dispose drops the entity reference, so the
' entity-backed properties can only be used before it.
Option Explicit On
Imports System

''' <summary>Container class for Activities.</summary>
Public Class Activity
    Implements IDisposable

    ''' <summary>
    ''' Creates an entity of its own instead of using one from the caller, so this Activity starts
    ''' detached from any row the caller already holds.
    ''' </summary>
    Sub New()
        'dont use New() - preferably use New(ByVal CurrentEventsTable as tblCurrentEvent)
        ActivityTable = New tblCurrentEvent
    End Sub

    ''' <summary>
    ''' Wraps the given entity, and every entity-backed setter below writes to it through
    ''' ActivityTable rather than to fields of this class.
    ''' </summary>
    Sub New(ByVal CurrentEventsTable As tblCurrentEvent)
        ActivityTable = CurrentEventsTable
    End Sub

    ''' <summary>The linq entity that stores the activity.</summary>
    Private _ActivityTable As tblCurrentEvent
    ''' <summary>
    ''' Every entity-backed property goes through this one reference, so assigning another entity
    ''' switches all of them to it at once; Dispose sets it to Nothing.
    ''' </summary>
    Public Property ActivityTable() As tblCurrentEvent
        Get
            Return _ActivityTable
        End Get
        Set(ByVal value As tblCurrentEvent)
            _ActivityTable = value
        End Set
    End Property
#Region "Public Properties"
    ''' <summary>Activity IDs are pulled primarily from tblCurrentEvents.ID. To create a new Activity, do not Set this property (by definition, the first property you assign should be eventDate).</summary>
    Public Property EventID() As Integer
        Get
            Return nz(ActivityTable.fldEventID, 0)
        End Get
        Set(ByVal value As Integer)
            ActivityTable.fldEventID = value
        End Set
    End Property

    ''' <summary>The eventDate of the Activity.</summary>
    Public Property EventDate() As DateTime
        Get
            Return nz(ActivityTable.fldDate, NullDate)
        End Get
        Set(ByVal value As DateTime)
            ' The field is written before the reminder is recomputed, so the EventDate read on the
            ' next line returns the new date rather than the old one.
            ActivityTable.fldDate = value
            ' If PopupUnit and PopupValue have not been set yet, both are still 0 when they are
            ' passed to GetReminderDate here.
            ActivityTable.fldReminderDate = GetReminderDate(EventDate, PopupUnit, PopupValue)
        End Set
    End Property

    ''' <summary>The time (as a DateTime) that the Activity is scheduled to occur.</summary>
    Public Property EventTime() As DateTime
        Get
            Return nz(ActivityTable.fldTime, NullDate)
        End Get
        Set(ByVal value As DateTime)
            ActivityTable.fldTime = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return nz(ActivityTable.fldDesc, "")
        End Get
        Set(ByVal value As String)
            ActivityTable.fldDesc = value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return nz(ActivityTable.fldEventNotes, "")
        End Get
        Set(ByVal value As String)
            ActivityTable.fldEventNotes = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return nz(ActivityTable.fldID, 0)
        End Get
        Set(ByVal value As Integer)
            ActivityTable.fldID = value
        End Set
    End Property

    Public Property ContactID() As Integer
        Get
            Return nz(ActivityTable.fldContactID, 0)
        End Get
        Set(ByVal value As Integer)
            ActivityTable.fldContactID = value
        End Set
    End Property

    Public Property EventTypeID() As Integer
        Get
            Return nz(ActivityTable.fldEventTypeID, 0)
        End Get
        Set(ByVal value As Integer)
            ActivityTable.fldEventTypeID = value
        End Set
    End Property

    ''' <summary>Full Name concatenated with Title field</summary>
    Public Property EventFrom() As String
        Get
            Return nz(ActivityTable.fldEventFrom, "")
        End Get
        Set(ByVal value As String)
            ActivityTable.fldEventFrom = value
        End Set
    End Property

    Public Property Done() As Boolean
        Get
            Return nz(ActivityTable.fldDone, False)
        End Get
        Set(ByVal value As Boolean)
            ActivityTable.fldDone = value
        End Set
    End Property

    Public Property Priority() As Integer
        Get
            ' Passes 3 to nz, where every other Integer property here passes 0.
            Return nz(ActivityTable.fldPriority, 3)
        End Get
        Set(ByVal value As Integer)
            ActivityTable.fldPriority = value
        End Set
    End Property

    Public Property CompanyName() As String
        Get
            Return nz(ActivityTable.fldCompanyName, "")
        End Get
        Set(ByVal value As String)
            ActivityTable.fldCompanyName = value
        End Set
    End Property

    ''' <summary>
    ''' The PopupOn check applies only to this setter; the EventDate, PopupValue and PopupUnit
    ''' setters write fldReminderDate directly, whatever PopupOn holds.
    ''' </summary>
    Public Property ReminderDate() As Date
        Get
            ' The fallback is 1 January 2100, not the NullDate that EventDate and EventTime pass.
            Return nz(ActivityTable.fldReminderDate, New Date(2100, 1, 1))
        End Get
        Set(ByVal value As Date)
            ' The date is stored only while the popup is on.
            If PopupOn Then ActivityTable.fldReminderDate = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same 2100 fallback as ReminderDate, but no other setter in this class writes
    ''' fldActivityListDate, so it changes only through this property.
    ''' </summary>
    Public Property ActivityListDate() As Date
        Get
            Return nz(ActivityTable.fldActivityListDate, New Date(2100, 1, 1))
        End Get
        Set(ByVal value As Date)
            ' The date is stored only while the activity list is on (any nonzero value).
            If ActivityListOn <> 0 Then ActivityTable.fldActivityListDate = value
        End Set
    End Property

    Public Property EmployeeID() As Integer
        Get
            Return nz(ActivityTable.fldEmployeeID, 0)
        End Get
        Set(ByVal value As Integer)
            ActivityTable.fldEmployeeID = value
        End Set
    End Property

    Public Property EstimateQuarter() As Integer
        Get
            Return nz(ActivityTable.fldEstimateQuarter, 0)
        End Get
        Set(ByVal value As Integer)
            ActivityTable.fldEstimateQuarter = value
        End Set
    End Property

    Public Property PopupOption() As Integer
        Get
            Return nz(ActivityTable.fldPopupOption, 0)
        End Get
        Set(ByVal value As Integer)
            ActivityTable.fldPopupOption = value
        End Set
    End Property

    Public Property PopupSnoozeInterval() As Integer
        Get
            Return nz(ActivityTable.fldPopupSnoozeInterval, 0)
        End Get
        Set(ByVal value As Integer)
            ActivityTable.fldPopupSnoozeInterval = value
        End Set
    End Property

    Public Property PopupSnoozeUnits() As Integer
        Get
            Return nz(ActivityTable.fldPopupSnoozeUnits, 0)
        End Get
        Set(ByVal value As Integer)
            ActivityTable.fldPopupSnoozeUnits = value
        End Set
    End Property

    Public Property CompletedFromActivityList() As Boolean
        Get
            Return nz(ActivityTable.fldCompletedFromActivityList, False)
        End Get
        Set(ByVal value As Boolean)
            ActivityTable.fldCompletedFromActivityList = value
        End Set
    End Property

    Public Property DisplayBallonInEventManager() As Boolean
        Get
            Return nz(ActivityTable.fldDisplayBalloonInEventManager, False)
        End Get
        Set(ByVal value As Boolean)
            ActivityTable.fldDisplayBalloonInEventManager = value
        End Set
    End Property

    Public Property Dismissed() As Boolean
        Get
            Return nz(ActivityTable.fldDismissed, False)
        End Get
        Set(ByVal value As Boolean)
            ActivityTable.fldDismissed = value
        End Set
    End Property

    Public Property BudgetHours() As Double
        Get
            Return nz(ActivityTable.fldBudgetHours, 0)
        End Get
        Set(ByVal value As Double)
            ActivityTable.fldBudgetHours = value
        End Set
    End Property

    Public Property Unread() As Boolean
        Get
            ' Passes True to nz; every other Boolean property backed by the entity passes False.
            Return nz(ActivityTable.fldUnread, True)
        End Get
        Set(ByVal value As Boolean)
            ActivityTable.fldUnread = value
        End Set
    End Property

    Public Property EntryID() As String
        Get
            Return nz(ActivityTable.fldEntryID, "")
        End Get
        Set(ByVal value As String)
            ActivityTable.fldEntryID = value
        End Set
    End Property

    ''' <summary>
    ''' Held only on this object and never written to the entity.
    ''' </summary>
    Private _Deleted As Boolean = False
    Public Property Deleted() As Boolean
        Get
            Return _Deleted
        End Get
        Set(ByVal value As Boolean)
            _Deleted = value
        End Set
    End Property

    ''' <summary>
    ''' Held only on this object; it gates the ReminderDate setter and nothing else.
    ''' </summary>
    Private _PopupOn As Boolean
    Public Property PopupOn() As Boolean
        Get
            Return _PopupOn
        End Get
        Set(ByVal value As Boolean)
            _PopupOn = value
        End Set
    End Property

    Private _PopupValue As Integer
    Public Property PopupValue() As Integer
        Get
            Return _PopupValue
        End Get
        Set(ByVal value As Integer)
            ' The private field is stored first so that PopupValue, read back in the call below,
            ' returns the new value. Example: with PopupUnit already set to Hours (2), setting
            ' PopupValue to 15 passes EventDate, 2 and 15 to GetReminderDate.
            _PopupValue = value
            'set reminder date as well
            ActivityTable.fldReminderDate = GetReminderDate(EventDate, PopupUnit, PopupValue)
        End Set
    End Property

    Private _PopupUnit As Integer
    Public Property PopupUnit() As Integer
        Get
            Return _PopupUnit
        End Get
        Set(ByVal value As Integer)
            ' Follows the same order as PopupValue. Whichever of EventDate, PopupValue and
            ' PopupUnit is set last makes the final call with the current values of all three.
            _PopupUnit = value
            'set reminder date as well
            ActivityTable.fldReminderDate = GetReminderDate(EventDate, PopupUnit, PopupValue)
        End Set
    End Property

    ''' <summary>
    ''' This is an Integer: True is stored as -1, and the ActivityListDate setter counts any nonzero
    ''' value as on.
    ''' </summary>
    Private _ActivityListOn As Integer
    Public Property ActivityListOn() As Integer
        Get
            Return _ActivityListOn
        End Get
        Set(ByVal value As Integer)
            _ActivityListOn = value
        End Set
    End Property

    ''' <summary>
    ''' Stored only on this object; unlike PopupValue, setting this or ActivityListUnit does not
    ''' recompute ActivityListDate.
    ''' </summary>
    Private _ActivityListValue As Integer
    Public Property ActivityListValue() As Integer
        Get
            Return _ActivityListValue
        End Get
        Set(ByVal value As Integer)
            _ActivityListValue = value
        End Set
    End Property

    Private _ActivityListUnit As Integer
    Public Property ActivityListUnit() As Integer
        Get
            Return _ActivityListUnit
        End Get
        Set(ByVal value As Integer)
            _ActivityListUnit = value
        End Set
    End Property

    'returns the company name followed by the eventFrom, if not empty
    Public ReadOnly Property DisplayName() As String
        Get
            ' Example: CompanyName "North Depot" with EventFrom "Sales" gives "North Depot -
            ' Sales", and an empty EventFrom gives just "North Depot". An empty CompanyName with
            ' EventFrom "Sales" gives " - Sales".
            If EventFrom = "" Then
                'eventfrom is empty
                Return CompanyName
            Else
                Return CompanyName & " - " & EventFrom
            End If
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Set once Dispose has run, so a second call skips the cleanup.
    ''' </summary>
    Private disposedValue As Boolean = False

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' After this ActivityTable is Nothing, so the entity-backed properties can no longer
            ' be read or written; the properties backed by private fields still work.
            ActivityTable = Nothing
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Tells the runtime not to run a finalizer for this instance, since cleanup has already
        ' been done here.
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>The reminder units of GetReminderDate.</summary>
    Public Enum olReminderUnits
        ''' <summary>
        ''' Numbering starts at 1, so the 0 that PopupUnit holds before it is set matches no member.
        ''' </summary>
        Minutes = 1
        Hours = 2
        Days = 3
        Weeks = 4
        Months = 5
    End Enum
End Class
