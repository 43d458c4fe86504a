' Presents one valTblScheduleColor record as a location, mapping its ID, description, stored color
' number and current flag to typed properties that read and write the record's fields directly.
' Changes land on whichever record instance is held: a fresh one by default, or one passed to the
' constructor or the LocationTable setter.
Option Strict Off
Option Explicit On

Imports System.Data.Linq
Imports Common
Public Class Location
    Implements IDisposable

#Region " Public Members "

    ''' <summary>
    ''' Created up front so the field properties have a record to use even when the parameterless
    ''' constructor is used.
    ''' </summary>
    Private _LocationTable As valTblScheduleColor = New valTblScheduleColor()

    Public Sub New()
    End Sub

    Public Sub New(ByVal LocTable As valTblScheduleColor)
        _LocationTable = LocTable
    End Sub

    Public Property LocationTable() As valTblScheduleColor
        Get
            Return _LocationTable
        End Get
        Set(ByVal value As valTblScheduleColor)
            _LocationTable = value
        End Set
    End Property

#End Region

#Region " Table Field Properties "
#Region " Get "

    Public Property LocationID() As Integer
        Get
            Return nz(_LocationTable.fldScheduleColorID, 0)
        End Get

        Set(ByVal value As Integer)
            _LocationTable.fldScheduleColorID = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return nz(_LocationTable.fldScheduleColorDescription, "")
        End Get

        Set(ByVal value As String)
            _LocationTable.fldScheduleColorDescription = value
        End Set
    End Property

    Public Property LocationColor() As Color
        Get
            ' The color is stored as a packed ARGB integer, so opaque red saved through the setter
            ' as -65536 comes back from FromArgb as opaque red.
            Return Color.FromArgb(CInt(nz(_LocationTable.fldScheduleColorNumber, 0)))
        End Get

        Set(ByVal value As Color)
            _LocationTable.fldScheduleColorNumber = value.ToArgb
        End Set
    End Property

    Public Property Current() As Boolean
        Get
            Return nz(_LocationTable.fldCurrent, False)
        End Get
        Set(ByVal value As Boolean)
            _LocationTable.fldCurrent = value
        End Set
    End Property


#End Region
#End Region

#Region " IDisposable "

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Releases the record, so the field properties have nothing to work on after disposal.
            Me.LocationTable = Nothing
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class
