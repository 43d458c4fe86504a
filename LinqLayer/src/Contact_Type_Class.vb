' Loads every contact-type lookup row into an in-memory list of ContactType wrappers when the
' manager is built. The manager keeps its data context open for its own lifetime, and each
' ContactType reads and writes fields directly on the row object it wraps. Disposing the manager
' disposes every wrapper, empties the list and then disposes the context. No method here submits
' changes back to the database.
Imports System.Data.Linq
Public Class ContactTypeManager
    Inherits List(Of ContactType)
    Implements IDisposable

    Private db As New OfficeToolsDataContext(GetSQLConnectionString())

    Public Sub New()
        MyBase.New()

        Dim s = From g In db.valTblContactTypes Select g
        For Each t In s
            Dim f As New ContactType(t)
            Me.Add(f)
        Next
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls
    ''' <summary>
    ''' The disposing flag is not consulted, and the guard makes a second call do nothing beyond
    ''' setting the flag again.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            For Each t In Me
                t.Dispose()
            Next

            Me.Clear()

            db.Dispose()

        End If
        Me.disposedValue = True
    End Sub
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
Public Class ContactType
    Inherits Object
    Implements IDisposable

    Private _TypeTable As valTblContactType
    Public Property TypeTable() As valTblContactType
        Get
            Return _TypeTable
        End Get
        Set(ByVal value As valTblContactType)
            _TypeTable = value
        End Set
    End Property


    ''' <summary>
    ''' Reads and writes go straight to the wrapped row, so TypeTable must be set first; after
    ''' Dispose it is Nothing.
    ''' </summary>
    Public Property ContactTypeID() As Integer
        Get
            Return nz(TypeTable.fldContactTypeID, 0)
        End Get
        Set(ByVal value As Integer)
            TypeTable.fldContactTypeID = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return nz(TypeTable.fldContactType, "")
        End Get
        Set(ByVal value As String)
            TypeTable.fldContactType = value
        End Set
    End Property

    Public Sub New(ByVal type As valTblContactType)
        MyBase.New()
        TypeTable = type
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            TypeTable = Nothing
        End If
        Me.disposedValue = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
