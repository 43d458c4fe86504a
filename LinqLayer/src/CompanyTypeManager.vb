''' <summary>
''' Fixed company type. Ids 1, 2 and 3 get a description. Any other id keeps its Value but leaves
''' Description as Nothing.
''' </summary>
Public Class MyCompanyType
    Implements IDisposable

    Private _Description As String
    Private _Value As Integer
    Sub New(ByVal id As Integer)
        _Value = id
        Select Case id
            Case 1 : _Description = "Accounting/Tax Office"

            Case 2 : _Description = "Law Office"

            Case 3 : _Description = "Other"

        End Select
    End Sub
    Public ReadOnly Property Description() As String
        Get
            Return _Description
        End Get
    End Property
    Public ReadOnly Property Value() As Integer
        Get
            Return _Value
        End Get
    End Property

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' No resources are held, so disposing only sets the flag.
        If Not Me.disposedValue Then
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

Public Class MyCompanyTypeManager
    Inherits List(Of MyCompanyType)
    Implements IDisposable
    ''' <summary>
    ''' Builds exactly one entry per known id in ascending order, so the entry at index i has Value
    ''' i + 1. For example, index 2 is Other.
    ''' </summary>
    Sub New()
        For i = 1 To 3
            Dim myCompany As New MyCompanyType(i)
            Me.Add(myCompany)
        Next
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            For Each t In Me
                t.Dispose()
            Next
            Me.Clear()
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
