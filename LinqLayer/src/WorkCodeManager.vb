''' <summary>
''' Loads work-code rows through a LINQ to SQL data context built from GetSQLConnectionString and
''' holds each row wrapped in a WorkCode in this list. The parameterless constructor loads rows
''' flagged current, the Boolean overload loads rows whose flag matches, and both order by
''' description; the Integer overload loads rows with one ID. Save inserts a row first when its
''' WorkCodeID is 0, then submits every change pending in the context, so rows from AddNew reach the
''' database only that way. Delete removes from the database before the list. Disposing disposes
''' each WorkCode, empties the list, then disposes the context.
''' </summary>
Public Class WorkCodeManager
    Inherits Global.System.Collections.Generic.List(Of WorkCode)
    Implements IDisposable

    Private db As New OfficeToolsDataContext(GetSQLConnectionString)
    Sub New()
        Dim current = (From wc In db.valTblWorkCodes Where wc.fldCurrent = True Order By wc.fldWorkCodeDesc)
        For Each wcTable In current
            Dim newWC As New WorkCode(wcTable)
            Me.Add(newWC)
        Next
    End Sub
    Sub New(ByVal Current As Boolean)
        Dim current1 = (From wc In db.valTblWorkCodes Where wc.fldCurrent = Current Order By wc.fldWorkCodeDesc)
        For Each wcTable In current1
            Dim newWC As New WorkCode(wcTable)
            Me.Add(newWC)
        Next
    End Sub
    Sub New(ByVal WorkCodeID As Integer)
        Dim current2 = (From wc In db.valTblWorkCodes Where wc.fldWorkCodeID = WorkCodeID)
        For Each wcTable In current2
            Me.Add(New WorkCode(wcTable))
        Next
    End Sub
    Public Sub Save()
        For Each w As WorkCode In Me
            Me.Save(w)
        Next
    End Sub
    Public Sub Save(ByVal wc As WorkCode)
        If wc.WorkCodeID = 0 Then
            db.valTblWorkCodes.InsertOnSubmit(wc.WorkCodeTable)
        End If

        db.SubmitChanges()
        wc.HasChanged = False
    End Sub
    Public Function AddNew() As WorkCode
        Dim newWC As New WorkCode
        Me.Add(newWC)
        Return newWC
    End Function
    Public Sub Delete(ByVal wc As WorkCode)
        db.valTblWorkCodes.DeleteOnSubmit(wc.WorkCodeTable)
        db.SubmitChanges()
        Me.Remove(wc)
    End Sub
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            For Each w In Me
                w.Dispose()
            Next

            Me.Clear()
            db.Dispose()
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

End Class
