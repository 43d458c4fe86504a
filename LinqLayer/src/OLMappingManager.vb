Imports System.Data.Linq
Imports System.Collections.Generic

Public Class OLMappingManager
    Inherits List(Of OLMapping)
    Implements IDisposable

    Dim db As New OfficeToolsDataContext(GetSQLConnectionString)
    Sub New()
        Dim maps = From x In db.OLMappings
        For Each ma As OLMapping In maps
            Me.Add(ma)
        Next
    End Sub

    ''' <summary>
    ''' The new mapping is not added to this list. Save puts it in the database, but MappingExists
    ''' will not find it.
    ''' </summary>
    Public Function AddNew() As OLMapping
        Return New OLMapping
    End Function
    ''' <summary>
    ''' Searches only the list loaded in the constructor and returns the first match or Nothing.
    ''' </summary>
    Public Function MappingExists(ByVal EmployeeID As Integer, ByVal EntryID As String) As OLMapping
        'Return null if not exists, otherwise return mapping
        Dim m As OLMapping = Nothing
        For Each map As OLMapping In (From x As OLMapping In Me Where x.EmployeeID = EmployeeID AndAlso x.EntryID = EntryID)
            m = map
            Exit For
        Next
        Return m
    End Function
    Public Sub Save(ByVal map As OLMapping)
        If nz(map.ID, 0) = 0 Then
            db.OLMappings.InsertOnSubmit(map)
        End If
        db.SubmitChanges()
    End Sub
    ''' <summary>
    ''' DeleteOnSubmit only queues the removal. The row goes when this context next runs
    ''' SubmitChanges, for example through Save.
    ''' </summary>
    Public Sub Delete(ByVal map As OLMapping)
        If nz(map.ID, 0) <> 0 Then
            db.OLMappings.DeleteOnSubmit(map)
        End If
        Me.Remove(map)
    End Sub
#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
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
