''' <summary>
''' Loads every reminder unit row into ReminderUnitManager, a list of ReminderUnit wrappers that
''' expose each row's ID and description as read-only values. The data context exists only inside
''' the manager's constructor, so the wrapped rows are read after it is disposed, and nothing here
''' writes them back.
''' </summary>
Public Class ReminderUnit
    Dim _remindertable As valTblReminderUnit

    Sub New(tbl As valTblReminderUnit)
        _remindertable = tbl
    End Sub

    Property ReminderTable As valTblReminderUnit
        Get
            Return _remindertable
        End Get
        Set(value As valTblReminderUnit)
            _remindertable = value
        End Set
    End Property

    Public ReadOnly Property ID As Integer
        Get
            Return ReminderTable.fldReminderUnitID
        End Get
    End Property

    Public ReadOnly Property Desc As String
        Get
            Return ReminderTable.fldReminderUnitDesc
        End Get
    End Property

End Class

Public Class ReminderUnitManager
    Inherits List(Of ReminderUnit)
    Implements IDisposable


    Private disposedValue As Boolean = False        ' To detect redundant calls

    Sub New()

        ' The context is disposed when the constructor ends; the list keeps only the loaded row
        ' objects.
        Using db As New OfficeToolsDataContext(GetSQLConnectionString)

            For Each task In From x In db.valTblReminderUnits Select x
                Me.Add(New ReminderUnit(task))
            Next

        End Using
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' No resources are held after construction, so there is nothing to release here.
            If disposing Then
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
