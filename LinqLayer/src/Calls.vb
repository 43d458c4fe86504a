''' <summary> A telephone call to return or that was taken (tblCalls). CallHasChanged is set by every setter; CallsManager saves only changed calls. </summary>
Public Class Calls
    Implements IDisposable

    Public Sub New()
        ' The fresh row is not attached to any data context. It is stored only when a CallsManager
        ' queues it for insert.
        CallsTable = New tblCall
    End Sub

    Public Sub New(ByVal Row As tblCall)
        ' A call built from a loaded row starts with CallHasChanged False. It counts as unchanged
        ' until one of the setters runs.
        CallsTable = Row
    End Sub

    Private _CallsTable As tblCall
    Public Property CallsTable() As tblCall
        Get
            Return _CallsTable
        End Get
        Set(ByVal value As tblCall)
            _CallsTable = value
        End Set
    End Property

    ''' <summary>
    ''' This starts False and is not tied to the row. CallsManager.Save reads it to decide whether
    ''' to create a reminder event, then resets it.
    ''' </summary>
    Public Property CallHasChanged() As Boolean

    ''' <summary>
    ''' There is no setter, so the key can come only from the row itself.
    ''' </summary>
    Public ReadOnly Property CallID() As Integer
        Get
            Return nz(CallsTable.fldCallID, 0)
        End Get
    End Property

    Public Property CallFor() As Integer
        Get
            Return nz(CallsTable.fldCallFor, 0)
        End Get
        Set(ByVal value As Integer)
            ' Each setter writes straight into the row object. When that row is tracked by a LINQ
            ' to SQL context, the next SubmitChanges on that context stores the value, whatever
            ' this flag says.
            CallsTable.fldCallFor = value
            CallHasChanged = True
        End Set
    End Property

    Public Property CallDate() As Date
        Get
            Return nz(CallsTable.fldCallDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ' CallDate and CallTime are separate columns. Each setter stores the whole Date value
            ' it is given, with no trimming to the date or time part.
            CallsTable.fldCallDate = value
            CallHasChanged = True
        End Set
    End Property

    Public Property CallTime() As Date
        Get
            Return nz(CallsTable.fldCallTime, NullDate)
        End Get
        Set(ByVal value As Date)
            CallsTable.fldCallTime = value
            CallHasChanged = True
        End Set
    End Property

    Public Property ContactID() As Integer
        Get
            Return nz(CallsTable.fldContactID, 0)
        End Get
        Set(ByVal value As Integer)
            CallsTable.fldContactID = value
            CallHasChanged = True
        End Set
    End Property

    Public Property Subject() As String
        Get
            Return nz(CallsTable.fldSubject, "")
        End Get
        Set(ByVal value As String)
            CallsTable.fldSubject = value
            CallHasChanged = True
        End Set
    End Property

    Public Property CallFrom() As String
        Get
            Return nz(CallsTable.fldCallFrom, "")
        End Get
        Set(ByVal value As String)
            CallsTable.fldCallFrom = value
            CallHasChanged = True
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return nz(CallsTable.fldNotes, "")
        End Get
        Set(ByVal value As String)
            CallsTable.fldNotes = value
            CallHasChanged = True
        End Set
    End Property

    Public Property Priority() As Integer
        Get
            Return nz(CallsTable.fldPriority, 0)
        End Get
        Set(ByVal value As Integer)
            CallsTable.fldPriority = value
            CallHasChanged = True
        End Set
    End Property

    Public Property Completed() As Boolean
        Get
            Return nz(CallsTable.fldCompleted, False)
        End Get
        Set(ByVal value As Boolean)
            ' Setting Completed does not fill in DateCompleted or CompletedStaffID. Callers must
            ' set those themselves.
            CallsTable.fldCompleted = value
            CallHasChanged = True
        End Set
    End Property

    Public Property DateCompleted() As Date
        Get
            Return nz(CallsTable.fldDateCompleted, NullDate)
        End Get
        Set(ByVal value As Date)
            CallsTable.fldDateCompleted = value
            CallHasChanged = True
        End Set
    End Property

    Public Property CompletedStaffID() As Integer
        Get
            Return nz(CallsTable.fldCompletedStaffID, 0)
        End Get
        Set(ByVal value As Integer)
            CallsTable.fldCompletedStaffID = value
            CallHasChanged = True
        End Set
    End Property

    Public Property ReminderDateTime() As Date
        Get
            Return nz(CallsTable.fldReminderDateTime, NullDate)
        End Get
        Set(ByVal value As Date)
            ' In CallsManager.Save, this value and Popup decide whether an open, changed call gets
            ' a reminder event.
            CallsTable.fldReminderDateTime = value
            CallHasChanged = True
        End Set
    End Property

    Public Property Popup() As Boolean
        Get
            Return nz(CallsTable.fldPopup, False)
        End Get
        Set(ByVal value As Boolean)
            CallsTable.fldPopup = value
            CallHasChanged = True
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            Return nz(CallsTable.fldModifiedDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ' No other setter updates ModifiedDate or ModifiedBy. They change only when assigned,
            ' and assigning them also marks the call as changed.
            CallsTable.fldModifiedDate = value
            CallHasChanged = True
        End Set
    End Property

    Public Property ModifiedBy() As Integer
        Get
            Return nz(CallsTable.fldModifiedBy, 0)
        End Get
        Set(ByVal value As Integer)
            CallsTable.fldModifiedBy = value
            CallHasChanged = True
        End Set
    End Property


    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only the row reference is cleared, and no data context is touched. Any property read
        ' afterwards throws, because CallsTable is Nothing.
        _CallsTable = Nothing
    End Sub
End Class
