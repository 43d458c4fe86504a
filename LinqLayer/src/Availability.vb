''' <summary>
''' Wraps rows of the availability table in Availability objects whose typed properties read and
''' write the row's fields, and gathers them in AvailabilityManager, a list that loads rows through
''' a data context it keeps open for its whole lifetime. Each constructor picks rows by entity type
''' and entity ID, and some also filter by the calendar day of the begin value. New items come from
''' AddNew. Save inserts or updates flagged items and Delete removes them, all through that same
''' context, so the manager must be disposed only after these calls.
''' </summary>
Public Class Availability
    ''' <summary>
    ''' Declared without a type, so it holds an Object; HasChanged converts it with CBool when read.
    ''' </summary>
    Dim _HasChanged = False
    Property AvailabilityTable As tblAvailability

    Public Sub New()
        AvailabilityTable = New tblAvailability
    End Sub

    ''' <summary>
    ''' AvailabilityManager passes rows loaded through its own data context, which is what lets its
    ''' Save submit later edits to them.
    ''' </summary>
    Public Sub New(ByVal avail As tblAvailability)
        AvailabilityTable = avail
    End Sub

    ''' <summary>
    ''' None of the field setters below set this flag, so Save persists an item only after a caller
    ''' sets it to True.
    ''' </summary>
    Property HasChanged As Boolean
        Get
            Return CBool(_HasChanged)
        End Get
        Set(ByVal value As Boolean)
            _HasChanged = value
        End Set
    End Property

    Public Property AvailabilityID As Integer
        Get
            Return nz(_AvailabilityTable.fldAvailabilityID, 0)
        End Get
        Set(value As Integer)
            _AvailabilityTable.fldAvailabilityID = value
        End Set
    End Property

    Public Property EntityTypeID As Integer
        Get
            Return nz(_AvailabilityTable.fldEntityTypeID, 0)
        End Get
        Set(value As Integer)
            _AvailabilityTable.fldEntityTypeID = value
        End Set
    End Property

    Public Property EntityID As Integer
        Get
            Return nz(_AvailabilityTable.fldEntityID, 0)
        End Get
        Set(value As Integer)
            _AvailabilityTable.fldEntityID = value
        End Set
    End Property

    Public Property CategoryTypeID As Integer
        Get
            Return nz(_AvailabilityTable.fldCategoryTypeID, 0)
        End Get
        Set(value As Integer)
            _AvailabilityTable.fldCategoryTypeID = value
        End Set
    End Property

    Public Property CategoryID As Integer
        Get
            Return nz(_AvailabilityTable.fldCategoryID, 0)
        End Get
        Set(value As Integer)
            _AvailabilityTable.fldCategoryID = value
        End Set
    End Property

    Public Property Strength As Single
        Get
            Return nz(_AvailabilityTable.fldStrength, 0)
        End Get
        Set(value As Single)
            _AvailabilityTable.fldStrength = value
        End Set
    End Property

    ''' <summary>
    ''' Maps fldBegin, the value the date-filtering manager constructors test; it is separate from
    ''' the BeginDate/BeginTime pair below.
    ''' </summary>
    Public Property AvailablilityBegin As Date
        Get
            Return nz(_AvailabilityTable.fldBegin, Date.MinValue)
        End Get
        Set(value As Date)
            _AvailabilityTable.fldBegin = value
        End Set
    End Property

    Public Property AvailabilityEnd As Date
        Get
            Return nz(_AvailabilityTable.fldEnd, Date.MinValue)
        End Get
        Set(value As Date)
            _AvailabilityTable.fldEnd = value
        End Set
    End Property

    Public Property Available As Boolean
        Get
            Return nz(_AvailabilityTable.fldAvailable, 0)
        End Get
        Set(value As Boolean)
            _AvailabilityTable.fldAvailable = value
        End Set
    End Property

    Public Property GradeID As Integer
        Get
            Return nz(_AvailabilityTable.fldGradeID, 0)
        End Get
        Set(value As Integer)
            _AvailabilityTable.fldGradeID = value
        End Set
    End Property

    Public Property Duration As Double
        Get
            Return nz(_AvailabilityTable.fldDuration, 0)
        End Get
        Set(value As Double)
            _AvailabilityTable.fldDuration = value
        End Set
    End Property

    Public Property BeginDate As Date
        Get
            Return nz(_AvailabilityTable.fldBeginDate, Date.MinValue)
        End Get
        Set(value As Date)
            _AvailabilityTable.fldBeginDate = value
        End Set
    End Property

    Public Property BeginTime As Date
        Get
            Return nz(_AvailabilityTable.fldBeginTime, Date.MinValue)
        End Get
        Set(value As Date)
            _AvailabilityTable.fldBeginTime = value
        End Set
    End Property

    Public Property EndDate As Date
        Get
            Return nz(_AvailabilityTable.fldEndDate, Date.MinValue)
        End Get
        Set(value As Date)
            _AvailabilityTable.fldEndDate = value
        End Set
    End Property

    Public Property EndTime As Date
        Get
            Return nz(_AvailabilityTable.fldEndTime, Date.MinValue)
        End Get
        Set(value As Date)
            _AvailabilityTable.fldEndTime = value
        End Set
    End Property

    Public Property DayOfWeek As Integer
        Get
            Return nz(_AvailabilityTable.fldDayOfWeek, 0)
        End Get
        Set(value As Integer)
            _AvailabilityTable.fldDayOfWeek = value
        End Set
    End Property

    Public Property Required As Boolean
        Get
            Return nz(_AvailabilityTable.fldRequired, 0)
        End Get
        Set(value As Boolean)
            _AvailabilityTable.fldRequired = value
        End Set
    End Property

End Class
Public Class AvailabilityManager
    Inherits List(Of Availability)
    Implements IDisposable

    ''' <summary>
    ''' These values are compared with fldEntityTypeID in the constructor queries; the EmployeeID
    ''' overloads always use Staff.
    ''' </summary>
    Enum enEntityType
        Staff = 1
        Client = 2
        Location = 3
    End Enum


    ''' <summary>
    ''' Loaded rows stay tracked by this context, and Save and Delete submit through it later, so it
    ''' lives as long as the manager; Dispose releases it.
    ''' </summary>
    Dim db As New OfficeToolsDataContext(Utility.GetSQLConnectionString)
    Private disposedValue As Boolean = False        ' To detect redundant calls

    Sub New()
        ' Loads every row, with no filter.
        For Each avail In From x In db.tblAvailabilities Select x
            Me.Add(New Availability(avail))
        Next
    End Sub

    Sub New(EmployeeID As Integer)
        ' Staff rows only, as in the (Integer, Date) overload.
        For Each avail In From x In db.tblAvailabilities Where x.fldEntityTypeID = enEntityType.Staff And x.fldEntityID = EmployeeID Select x
            Me.Add(New Availability(avail))
        Next
    End Sub

    Sub New(Entity As enEntityType, EntityID As Integer)
        For Each avail In From x In db.tblAvailabilities Where x.fldEntityTypeID = Entity And x.fldEntityID = EntityID Select x
            Me.Add(New Availability(avail))
        Next
    End Sub

    Sub New(EmployeeID As Integer, dtDate As Date)
        ' Only the entity type and ID go into the query; the day test runs in memory on each
        ' returned row.
        For Each avail In From x In db.tblAvailabilities Where x.fldEntityTypeID = enEntityType.Staff And x.fldEntityID = EmployeeID
            ' Rows with no begin value are skipped. The time of day is dropped on both sides, so a
            ' row beginning at 09:30 on a day matches a dtDate at any time on that same day.
            If avail.fldBegin.HasValue Then
                If CDate(avail.fldBegin).Date = dtDate.Date Then
                    Me.Add(New Availability(avail))
                End If
            End If

        Next
    End Sub

    Sub New(Entity As enEntityType, EntityID As Integer, dtDate As Date)
        ' Same in-memory day test as the Staff overload, but for any entity type.
        For Each avail In From x In db.tblAvailabilities Where x.fldEntityTypeID = Entity And x.fldEntityID = EntityID
            If avail.fldBegin.HasValue Then
                If CDate(avail.fldBegin).Date = dtDate.Date Then
                    Me.Add(New Availability(avail))
                End If
            End If

        Next
    End Sub


    ''' <summary>
    ''' The new row exists only in the list. It reaches the database when HasChanged is set and Save
    ''' runs, and it is inserted because its ID is still 0.
    ''' </summary>
    Function AddNew() As Availability
        Dim avail As New Availability
        Me.Add(avail)

        Return avail
    End Function

    Public Sub Save()
        For Each a In Me
            If a.HasChanged Then
                Save(a)
            End If
        Next
    End Sub

    Sub Save(a As Availability)
        ' Checked again so that this overload can also be called directly for a single item.
        If a.HasChanged Then
            ' ID 0 marks a row not yet stored. Rows with an ID were loaded through db, so their
            ' edits are already tracked and only need SubmitChanges.
            If a.AvailabilityID = 0 Then
                db.tblAvailabilities.InsertOnSubmit(a.AvailabilityTable)
            End If

            ' SubmitChanges sends every pending change in the context, not only this item's, and
            ' it runs once for each flagged item when called from Save().
            db.SubmitChanges()
        End If
    End Sub

    Sub Delete(a As Availability)
        ' The Integer ID converts to Boolean, so any nonzero ID counts as stored; an unsaved item
        ' with ID 0 is only dropped from the list.
        If a.AvailabilityID Then
            db.tblAvailabilities.DeleteOnSubmit(a.AvailabilityTable)
            db.SubmitChanges()
        End If

        ' Removal from the list happens whether or not a database row was deleted.
        Me.Remove(a)
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' The flag makes repeated calls harmless; the context is disposed only when disposing is
        ' True.
        If Not Me.disposedValue Then
            If disposing Then
                db.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
