Imports System.Data.Linq
Public Class PayPeriod
    Implements IDisposable
    Private _valTblPayPeriodTable As valTblPayPeriod
    ''' <summary>
    ''' Declared without a type, so this holds an Object. The HasChanged property converts it to
    ''' Boolean.
    ''' </summary>
    Private _HasChanged = False
    ''' <summary>
    ''' Wraps a row from valTblPayPeriods. The parameterless constructor makes a blank row that is
    ''' not attached to any context.
    ''' </summary>
    Sub New(ByVal ppt As valTblPayPeriod)
        Me.PayPeriodTable = ppt
    End Sub
    Sub New()
        PayPeriodTable = New valTblPayPeriod
    End Sub
    ''' <summary>
    ''' Private, so the row is reached only through the properties below.
    ''' </summary>
    Private Property PayPeriodTable() As valTblPayPeriod
        Get
            Return _valTblPayPeriodTable
        End Get
        Set(ByVal value As valTblPayPeriod)
            _valTblPayPeriodTable = value
        End Set
    End Property

    Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
        Set(ByVal value As Boolean)
            _HasChanged = value
        End Set
    End Property
    Property PayPeriodID() As Integer
        Get
            Return nz(_valTblPayPeriodTable.fldPayPeriodID, 0)
        End Get
        Set(ByVal value As Integer)
            _valTblPayPeriodTable.fldPayPeriodID = value
        End Set
    End Property
    Property Description() As String
        Get
            Return nz(_valTblPayPeriodTable.fldPayPeriodDesc, "")
        End Get
        Set(ByVal value As String)
            _valTblPayPeriodTable.fldPayPeriodDesc = value
        End Set
    End Property

#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' After Dispose, PayPeriodID and Description throw NullReferenceException because the
            ' row is gone.
            PayPeriodTable = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
''' <summary>
''' Loads every pay period row through its own data context, which is disposed with the list.
''' </summary>
Public Class PayPeriodManager
    Inherits List(Of PayPeriod)
    Implements IDisposable

    Dim db As New OfficeToolsDataContext(GetSQLConnectionString)
    Sub New()
        ' There is no Order By, so the list order is whatever the database returns.
        Dim pps = From x In db.valTblPayPeriods
        For Each pp In pps
            Me.Add(New PayPeriod(pp))
        Next
    End Sub
#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            For Each p In Me
                p.Dispose()
            Next
            Me.Clear()
            db.Dispose()
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
