''' <summary> A to-do item (tblToDo). HasChanged is set by every setter; ToDoManager saves only changed items. </summary>
Public Class ToDo
    Implements IDisposable

    Public Sub New()
        ToDoTable = New tblToDo
    End Sub

    Public Sub New(ByVal Row As tblToDo)
        ' Wraps a loaded row, likewise with HasChanged False.
        ToDoTable = Row
    End Sub

    Private _ToDoTable As tblToDo
    Public Property ToDoTable() As tblToDo
        Get
            Return _ToDoTable
        End Get
        Set(ByVal value As tblToDo)
            ' Replacing the whole row does not set HasChanged, even though every field the
            ' properties expose changes with it.
            _ToDoTable = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False; no code in this class ever clears it, so once any setter runs it stays
    ''' True until a caller resets it.
    ''' </summary>
    Public Property HasChanged() As Boolean

    Public ReadOnly Property ToDoID() As Integer
        Get
            ' Read-only because the ID belongs to the row, not to the editor of the item.
            Return nz(ToDoTable.fldToDoID, 0)
        End Get
    End Property

    Public Property EmployeeID() As Integer
        Get
            Return nz(ToDoTable.fldToDoEmployeeID, 0)
        End Get
        Set(ByVal value As Integer)
            ToDoTable.fldToDoEmployeeID = value
            ' Every setter raises HasChanged even when the new value equals the old one, so
            ' assigning a field its current value still marks the item for saving.
            HasChanged = True
        End Set
    End Property

    Public Property ContactID() As Integer
        Get
            Return nz(ToDoTable.fldToDoContactID, 0)
        End Get
        Set(ByVal value As Integer)
            ToDoTable.fldToDoContactID = value
            HasChanged = True
        End Set
    End Property

    Public Property ToDoDate() As Date
        Get
            ' When the row's date is missing the getter returns NullDate, so callers compare with
            ' NullDate rather than test for Nothing.
            Return nz(ToDoTable.fldToDoDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ToDoTable.fldToDoDate = value
            HasChanged = True
        End Set
    End Property

    Public Property ToDoTime() As Date
        Get
            Return nz(ToDoTable.fldToDoTime, NullDate)
        End Get
        Set(ByVal value As Date)
            ToDoTable.fldToDoTime = value
            HasChanged = True
        End Set
    End Property

    Public Property Subject() As String
        Get
            Return nz(ToDoTable.fldToDoSubject, "")
        End Get
        Set(ByVal value As String)
            ToDoTable.fldToDoSubject = value
            HasChanged = True
        End Set
    End Property

    Public Property ToDoFor() As String
        Get
            Return nz(ToDoTable.fldToDoFor, "")
        End Get
        Set(ByVal value As String)
            ToDoTable.fldToDoFor = value
            HasChanged = True
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return nz(ToDoTable.fldToDoNotes, "")
        End Get
        Set(ByVal value As String)
            ToDoTable.fldToDoNotes = value
            HasChanged = True
        End Set
    End Property

    Public Property Priority() As Integer
        Get
            Return nz(ToDoTable.fldToDoPriority, 0)
        End Get
        Set(ByVal value As Integer)
            ToDoTable.fldToDoPriority = value
            HasChanged = True
        End Set
    End Property

    Public Property Completed() As Boolean
        Get
            ' Completed, CompletedDate and CompletedStaffID are independent; setting Completed to
            ' True does not stamp the date or the staff member, so callers set all three.
            Return nz(ToDoTable.fldToDoCompleted, False)
        End Get
        Set(ByVal value As Boolean)
            ToDoTable.fldToDoCompleted = value
            HasChanged = True
        End Set
    End Property

    Public Property CompletedDate() As Date
        Get
            Return nz(ToDoTable.fldToDoCompletedDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ToDoTable.fldToDoCompletedDate = value
            HasChanged = True
        End Set
    End Property

    Public Property CompletedStaffID() As Integer
        Get
            Return nz(ToDoTable.fldToDoCompletedStaffID, 0)
        End Get
        Set(ByVal value As Integer)
            ToDoTable.fldToDoCompletedStaffID = value
            HasChanged = True
        End Set
    End Property

    Public Property Popup() As Boolean
        Get
            Return nz(ToDoTable.fldToDoPopup, False)
        End Get
        Set(ByVal value As Boolean)
            ToDoTable.fldToDoPopup = value
            HasChanged = True
        End Set
    End Property

    Public Property ReminderOn() As Boolean
        Get
            ' ReminderOn does not check ReminderDateTime, ReminderUnit or ReminderValue; each
            ' reminder field is stored and flagged on its own.
            Return nz(ToDoTable.fldToDoReminderOn, False)
        End Get
        Set(ByVal value As Boolean)
            ToDoTable.fldToDoReminderOn = value
            HasChanged = True
        End Set
    End Property

    Public Property ReminderDateTime() As Date
        Get
            Return nz(ToDoTable.fldToDoReminderDateTime, NullDate)
        End Get
        Set(ByVal value As Date)
            ToDoTable.fldToDoReminderDateTime = value
            HasChanged = True
        End Set
    End Property

    Public Property ReminderUnit() As Integer
        Get
            Return nz(ToDoTable.fldToDoReminderUnit, 0)
        End Get
        Set(ByVal value As Integer)
            ' ReminderUnit and ReminderValue are stored as plain integers with no range check
            ' here.
            ToDoTable.fldToDoReminderUnit = value
            HasChanged = True
        End Set
    End Property

    Public Property ReminderValue() As Integer
        Get
            Return nz(ToDoTable.fldToDoReminderValue, 0)
        End Get
        Set(ByVal value As Integer)
            ToDoTable.fldToDoReminderValue = value
            HasChanged = True
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            Return nz(ToDoTable.fldModifiedDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ' ModifiedDate and ModifiedBy are not filled in automatically by other setters; they
            ' change only when assigned, and assigning them also raises HasChanged.
            ToDoTable.fldModifiedDate = value
            HasChanged = True
        End Set
    End Property

    Public Property ModifiedBy() As Integer
        Get
            Return nz(ToDoTable.fldModifiedBy, 0)
        End Get
        Set(ByVal value As Integer)
            ToDoTable.fldModifiedBy = value
            HasChanged = True
        End Set
    End Property


    Public Sub Dispose() Implements IDisposable.Dispose
        ' Drops the row, so any property used after Dispose throws; HasChanged is left as it was.
        _ToDoTable = Nothing
    End Sub
End Class
