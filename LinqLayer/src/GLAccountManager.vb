Imports System.Data.Linq
Imports System.Data.Linq.SqlClient


''' <summary>
''' List of GL accounts that share one context for loading, saving and deleting.
''' </summary>
Public Class GLAccountManager
    Inherits List(Of GLAccount)
    Implements IDisposable

    ''' <summary>
    ''' Rows loaded here stay tracked by this context, so SubmitChanges writes edits made to them.
    ''' </summary>
    Private db As New OfficeToolsDataContext(GetSQLConnectionString())

    Sub New()
        'Loads all GL Accounts
        Dim gl As GLAccount
        Dim qGL = From x In db.valTblGLAccounts Select x

        For Each glTbl In qGL
            gl = New GLAccount(glTbl)
            Me.Add(gl)
        Next
    End Sub

    ''' <summary>
    ''' Passing False loads the same set as the parameterless constructor.
    ''' </summary>
    Sub New(ByVal Current As Boolean)
        'If Current = True, then loads only the current GL accounts
        'If False, then loads all accounts
        Dim gl As GLAccount
        If Current Then
            'Return current GL accounts only

            Dim qGL = From x In db.valTblGLAccounts Where x.fldCurrent = True Select x
            For Each glTbl In qGL
                gl = New GLAccount(glTbl)
                Me.Add(gl)
            Next
        Else
            'Return ALL gl accounts
            Dim qGL = From x In db.valTblGLAccounts Select x
            For Each glTbl In qGL
                gl = New GLAccount(glTbl)
                Me.Add(gl)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The account is only in the list until Save inserts it.
    ''' </summary>
    Public Function AddNew() As GLAccount
        Dim gl As New GLAccount
        Me.Add(gl)
        Return gl
    End Function

    Public Sub Save()
        For Each gl In Me
            Me.Save(gl)
        Next
    End Sub

    Public Sub Save(ByVal gl As GLAccount)
        If gl.HasChanged Then
            ' GLID 0 means the row was never saved; only then is it queued for insert.
            If gl.GLID = 0 Then
                'New GL account
                db.valTblGLAccounts.InsertOnSubmit(gl.GLTable)
            End If
            ' SubmitChanges sends every pending change in the shared context, not only this
            ' account's.
            db.SubmitChanges()
        End If
    End Sub

    Public Sub Delete(ByVal gl As GLAccount)
        ' An unsaved account needs no database call and is only removed from the list.
        If gl.GLID <> 0 Then
            db.valTblGLAccounts.DeleteOnSubmit(gl.GLTable)
            db.SubmitChanges()
        End If
        Me.Remove(gl)
    End Sub
#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                db.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region
End Class
