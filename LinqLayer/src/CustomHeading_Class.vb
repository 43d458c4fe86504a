' Wraps the contact custom-heading lookup tables for editing. Custom1Manager and Custom2Manager
' each hold one data context and a list of wrappers for their table, loading every row or, through
' the Boolean constructor, only rows whose fldCurrent equals the argument. AddNew appends an
' unsaved wrapper, Save inserts wrappers whose CustomID is 0 and submits, and Delete removes rows
' from both the database and the list. Custom1, Custom2 and Custom5 are thin wrappers whose
' properties read and write fields of the held row directly. Disposal runs from manager to
' wrappers to context.
Imports System.Data.Linq
#Region "Custom 1 Class"
Public Class Custom1Manager
    Inherits List(Of Custom1)
    Implements IDisposable

    Private db As New OfficeToolsDataContext(GetSQLConnectionString())

    Public Sub New()
        MyBase.New()

        Dim s = From g In db.valTblContactCustom1s Select g
        For Each t In s
            Dim f As New Custom1(t)
            Me.Add(f)
        Next
    End Sub
    ''' <summary>
    ''' Only rows whose fldCurrent equals the argument are loaded, so New(True) lists just the rows
    ''' with fldCurrent True; the comparison is part of the query sent to the database.
    ''' </summary>
    Public Sub New(ByVal Current As Boolean)
        MyBase.New()

        Dim s = From g In db.valTblContactCustom1s Where g.fldCurrent = Current Select g
        For Each t In s
            Dim f As New Custom1(t)
            Me.Add(f)
        Next
    End Sub

    ''' <summary>
    ''' The new wrapper lives only in the list until Save, and leaving its CustomID at 0 is what
    ''' makes Save insert it.
    ''' </summary>
    Public Function AddNew() As Custom1
        Dim co As New Custom1
        Me.Add(co)
        Return co
    End Function

    Public Sub Save()
        ' Insertion is decided by CustomID alone: an item from AddNew whose CustomID was set to 3
        ' before saving is not queued for insert. SubmitChanges runs on every pass, so the first
        ' pass already flushes all pending changes.
        For Each C As Custom1 In Me
            If C.CustomID = 0 Then
                db.valTblContactCustom1s.InsertOnSubmit(C.Custom1Table)
            End If
            db.SubmitChanges()
        Next
    End Sub
    ''' <summary>
    ''' Saves one item, but SubmitChanges also sends any other pending changes tracked by this
    ''' context, such as edits to other loaded rows.
    ''' </summary>
    Public Sub Save(ByVal C As Custom1)
        If C.CustomID = 0 Then
            db.valTblContactCustom1s.InsertOnSubmit(C.Custom1Table)
        End If
        db.SubmitChanges()
    End Sub

    ''' <summary>
    ''' Unsaved items with CustomID 0 are only removed from the list, and the removed wrapper is not
    ''' disposed.
    ''' </summary>
    Public Sub Delete(ByVal C As Custom1)
        If C.CustomID <> 0 Then
            db.valTblContactCustom1s.DeleteOnSubmit(C.Custom1Table)
            db.SubmitChanges()
        End If
        Me.Remove(C)
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls
    ''' <summary>
    ''' The disposing flag is not consulted. Wrappers are disposed before the list is cleared and
    ''' the context is disposed last, while the guard makes repeat calls do nothing.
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
Public Class Custom1
    Inherits Object
    Implements IDisposable

    Private _Custom1Table As valTblContactCustom1
    Public Property Custom1Table() As valTblContactCustom1
        Get
            Return _Custom1Table
        End Get
        Set(ByVal value As valTblContactCustom1)
            _Custom1Table = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike Country, the ID is writable here, and changing it changes whether the manager's Save
    ''' inserts the row.
    ''' </summary>
    Public Property CustomID() As Integer
        Get
            Return nz(Custom1Table.fldCustomID, 0)
        End Get
        Set(ByVal value As Integer)
            Custom1Table.fldCustomID = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return nz(Custom1Table.fldCustomDescription, "")
        End Get
        Set(ByVal value As String)
            Custom1Table.fldCustomDescription = value
        End Set
    End Property
    ''' <summary>
    ''' Stored in fldCurrent, the column the manager's Boolean constructor filters on.
    ''' </summary>
    Public Property Current() As Boolean
        Get
            Return nz(Custom1Table.fldCurrent, False)
        End Get
        Set(ByVal value As Boolean)
            Custom1Table.fldCurrent = value
        End Set
    End Property
    ''' <summary>
    ''' Starts from a fresh row that no context tracks until Save queues it for insert.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Custom1Table = New valTblContactCustom1
    End Sub
    Public Sub New(ByVal C As valTblContactCustom1)
        MyBase.New()
        Custom1Table = C
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls
    ''' <summary>
    ''' Only the row reference is dropped, so any later property access dereferences Nothing.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            _Custom1Table = Nothing

        End If
        Me.disposedValue = True
    End Sub
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
#End Region

#Region "Custom 2 Class"
Public Class Custom2Manager
    Inherits List(Of Custom2)
    Implements IDisposable

    Private db As New OfficeToolsDataContext(GetSQLConnectionString())

    Public Sub New()
        MyBase.New()

        Dim s = From g In db.valTblContactCustom2s Select g
        For Each t In s
            Dim f As New Custom2(t)
            Me.Add(f)
        Next
    End Sub
    ''' <summary>
    ''' Same filter as Custom1Manager's Boolean constructor, applied to the second custom table.
    ''' </summary>
    Public Sub New(ByVal Current As Boolean)
        MyBase.New()

        Dim s = From g In db.valTblContactCustom2s Where g.fldCurrent = Current Select g
        For Each t In s
            Dim f As New Custom2(t)
            Me.Add(f)
        Next
    End Sub
    Public Function AddNew() As Custom2
        Dim co As New Custom2
        Me.Add(co)
        Return co
    End Function

    ''' <summary>
    ''' Same rule as Custom1Manager.Save: items with CustomID 0 are queued for insert, and
    ''' SubmitChanges runs once per item.
    ''' </summary>
    Public Sub Save()
        For Each C As Custom2 In Me
            If C.CustomID = 0 Then
                db.valTblContactCustom2s.InsertOnSubmit(C.Custom2Table)
            End If
            db.SubmitChanges()
        Next
    End Sub
    Public Sub Save(ByVal C As Custom2)
        If C.CustomID = 0 Then
            db.valTblContactCustom2s.InsertOnSubmit(C.Custom2Table)
        End If
        db.SubmitChanges()
    End Sub

    ''' <summary>
    ''' Rows with a nonzero ID are deleted in the database before leaving the list, while unsaved
    ''' ones are just removed.
    ''' </summary>
    Public Sub Delete(ByVal C As Custom2)
        If C.CustomID <> 0 Then
            db.valTblContactCustom2s.DeleteOnSubmit(C.Custom2Table)
            db.SubmitChanges()
        End If
        Me.Remove(C)
    End Sub
    Private disposedValue As Boolean = False        ' To detect redundant calls
    ''' <summary>
    ''' Disposes the wrappers first, then clears the list and disposes the context; the guard makes
    ''' a second call a no-op.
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
Public Class Custom2
    Inherits Object
    Implements IDisposable

    Private _Custom2Table As valTblContactCustom2
    Public Property Custom2Table() As valTblContactCustom2
        Get
            Return _Custom2Table
        End Get
        Set(ByVal value As valTblContactCustom2)
            _Custom2Table = value
        End Set
    End Property
    ''' <summary>
    ''' Writable ID; a nonzero value makes Custom2Manager.Save skip the insert.
    ''' </summary>
    Public Property CustomID() As Integer
        Get
            Return nz(Custom2Table.fldCustomID, 0)
        End Get
        Set(ByVal value As Integer)
            Custom2Table.fldCustomID = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return nz(Custom2Table.fldCustomDescription, "")
        End Get
        Set(ByVal value As String)
            Custom2Table.fldCustomDescription = value
        End Set
    End Property
    Public Property Current() As Boolean
        Get
            Return nz(Custom2Table.fldCurrent, False)
        End Get
        Set(ByVal value As Boolean)
            Custom2Table.fldCurrent = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        Custom2Table = New valTblContactCustom2
    End Sub
    Public Sub New(ByVal C As valTblContactCustom2)
        MyBase.New()
        Custom2Table = C
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls
    ''' <summary>
    ''' Drops only the row reference, so later property access dereferences Nothing.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            _Custom2Table = Nothing

        End If
        Me.disposedValue = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
#End Region

#Region "Custom5 class"
''' <summary>
''' Same wrapper shape as Custom1 and Custom2, over a valtblContactCustom5 row.
''' </summary>
Public Class Custom5
    Inherits Object
    Implements IDisposable

    Private _Custom5Table As valtblContactCustom5
    Public Property Custom5Table() As valtblContactCustom5
        Get
            Return _Custom5Table
        End Get
        Set(ByVal value As valtblContactCustom5)
            _Custom5Table = value
        End Set
    End Property
    ''' <summary>
    ''' Getter and setter go straight to the row's fldCustomID, so Custom5Table must be set; the
    ''' parameterless constructor supplies a fresh row.
    ''' </summary>
    Public Property CustomID() As Integer
        Get
            Return nz(Custom5Table.fldCustomID, 0)
        End Get
        Set(ByVal value As Integer)
            Custom5Table.fldCustomID = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return nz(Custom5Table.fldCustomDescription, "")
        End Get
        Set(ByVal value As String)
            Custom5Table.fldCustomDescription = value
        End Set
    End Property
    Public Property Current() As Boolean
        Get
            Return nz(Custom5Table.fldCurrent, False)
        End Get
        Set(ByVal value As Boolean)
            Custom5Table.fldCurrent = value
        End Set
    End Property


    Public Sub New()
        MyBase.New()
        Custom5Table = New valtblContactCustom5
    End Sub
    Public Sub New(ByVal C As valtblContactCustom5)
        MyBase.New()
        Custom5Table = C
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls
    ''' <summary>
    ''' Only the row reference is cleared, and the disposing flag is not consulted.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            _Custom5Table = Nothing

        End If
        Me.disposedValue = True
    End Sub
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
#End Region
