' Keeps the country lookup table as an editable list of Country wrappers bound to one long-lived
' data context. The manager loads all rows on construction, and AddNew appends an unsaved wrapper
' around a fresh row. Save and Delete push inserts and deletions through that same context, so
' edits to loaded rows are also written on submit. A CountryID of 0 marks a row that has not yet
' been inserted.
Imports System.Data.Linq
Public Class CountryManager
    Inherits List(Of Country)
    Implements IDisposable

    Private db As New OfficeToolsDataContext(GetSQLConnectionString())

    Public Sub New()
        MyBase.New()

        Dim s = From g In db.valTblCountries Select g
        For Each t In s
            Dim f As New Country(t)
            Me.Add(f)
        Next
    End Sub

    Public Function AddNew() As Country
        Dim co As New Country
        Me.Add(co)
        Return co
    End Function

    Public Sub Save()
        ' SubmitChanges runs once per item inside the loop, so the first call already flushes all
        ' pending changes and later calls send only what changed since; an empty list submits
        ' nothing.
        For Each c In Me
            If c.CountryID = 0 Then
                db.valTblCountries.InsertOnSubmit(c.CountryTable)
            End If
            db.SubmitChanges()
        Next
    End Sub
    Public Sub Save(ByVal c As Country)
        If c.CountryID = 0 Then
            db.valTblCountries.InsertOnSubmit(c.CountryTable)
        End If
        db.SubmitChanges()
    End Sub

    Public Sub Delete(ByVal c As Country)
        ' A country that was never inserted has ID 0 and is only dropped from the list; in both
        ' cases the wrapper is not disposed here.
        If c.CountryID <> 0 Then
            db.valTblCountries.DeleteOnSubmit(c.CountryTable)
            db.SubmitChanges()
        End If
        Me.Remove(c)
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls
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
Public Class Country
    Inherits Object
    Implements IDisposable

    Private _CountryTable As valTblCountry
    Public Property CountryTable() As valTblCountry
        Get
            Return _CountryTable
        End Get
        Set(ByVal value As valTblCountry)
            _CountryTable = value
        End Set
    End Property
    Public ReadOnly Property CountryID() As Integer
        Get
            Return nz(CountryTable.fldCountryID, 0)
        End Get
    End Property
    Public Property Name() As String
        Get
            Return nz(CountryTable.fldCountryName, "")
        End Get
        Set(ByVal value As String)
            CountryTable.fldCountryName = value
        End Set
    End Property
    ''' <summary>
    ''' New wrappers start with an empty row that no context tracks until Save queues it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        CountryTable = New valTblCountry
    End Sub
    Public Sub New(ByVal ct As valTblCountry)
        MyBase.New()
        CountryTable = ct
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            CountryTable = Nothing
        End If
        Me.disposedValue = True
    End Sub
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
