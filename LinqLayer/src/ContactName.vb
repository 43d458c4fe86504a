' Holds one contact record in memory, lets callers load its alternate contacts and dependants,
' search those lists by name or phone text, and write edited fields back to tblContacts. The
' constructor fills all scalar fields at once. GetAlts then replaces the two lists using
' GetAltContacts and GetDependants keyed by ContactID, and the two search functions read whichever
' lists are current. Save checks that a row with the contact's ID exists and only then runs an
' UPDATE built from the property values, so it never inserts a new row.
Imports System.Data.SqlClient

Public Class ContactName
    Implements IDisposable
    Private _Name As String
    Private _ID As Integer
    ''' <summary>
    ''' Zero means the contact has no separate billing contact; ParentContactID then falls back to
    ''' _ID.
    ''' </summary>
    Private _BillTo As Integer
    Private _AcctNum As String
    Private _FirstName As String
    Private _LastName As String
    Private _MainPhone As String
    Private _MainExtension As String
    Private _AssignedEmpID As Integer
    Private _BillingManager As Integer
    Private _EntityType As Integer
    Private _ContactType As Integer
    Private _ProfessionID As Integer
    Private _HomePhone As String
    Private _WorkPhone As String
    Private _Title As String
    ''' <summary>
    ''' Both lists start empty, so the search functions can run before GetAlts and simply find
    ''' nothing.
    ''' </summary>
    Private _AltContacts As New List(Of AltContact)
    Private _Dependents As New List(Of ContactDependant)
    Private _PopulateAlts As Boolean = False
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' Arguments are positional and their order differs from the field order. AccountMgr lands in
    ''' _AssignedEmpID and mBillTo comes last, so callers must match this exact sequence.
    ''' </summary>
    Public Sub New(ByVal cName As String, ByVal cID As Integer, ByVal AcctNum As String, ByVal First As String, ByVal Last As String, ByVal AccountMgr As Integer, ByVal BillMgr As Integer, ByVal Entity As Integer, ByVal ConType As Integer, ByVal ProfID As Integer, ByVal mPhone As String, ByVal wPhone As String, ByVal hPhone As String, ByVal mExt As String, ByVal mTitle As String, ByVal mBillTo As Integer)
        _Name = cName
        _ID = cID
        _AcctNum = AcctNum
        _LastName = Last
        _FirstName = First
        _AssignedEmpID = AccountMgr
        _BillingManager = BillMgr
        _EntityType = Entity
        _ContactType = ConType
        _ProfessionID = ProfID
        _MainPhone = mPhone
        _MainExtension = mExt
        _WorkPhone = wPhone
        _HomePhone = hPhone
        _Title = mTitle
        _BillTo = mBillTo
    End Sub
    Public ReadOnly Property Name() As String
        Get
            Return nz(_Name, "")
        End Get
    End Property
    Public Property PopulateAlts() As Boolean
        Get
            Return _PopulateAlts
        End Get
        Set(ByVal value As Boolean)
            _PopulateAlts = value
        End Set
    End Property
    Public Property FirstName() As String
        Get
            Return nz(_FirstName, "")
        End Get
        Set(ByVal value As String)
            _FirstName = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike Name or FirstName, this getter returns the stored value unchanged, so it can be
    ''' Nothing. The same holds for MainExtension, HomePhone and WorkPhone.
    ''' </summary>
    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
        End Set
    End Property
    Public Property LastName() As String
        Get
            Return nz(_LastName, "")
        End Get
        Set(ByVal value As String)
            _LastName = value
        End Set
    End Property
    Public Property MainPhone() As String
        Get
            Return nz(_MainPhone, "")
        End Get
        Set(ByVal value As String)
            _MainPhone = value
        End Set
    End Property
    Public Property MainExtension() As String
        Get
            Return _MainExtension
        End Get
        Set(ByVal value As String)
            _MainExtension = value
        End Set
    End Property
    Public Property HomePhone() As String
        Get
            Return _HomePhone
        End Get
        Set(ByVal value As String)
            _HomePhone = value
        End Set
    End Property
    Public Property WorkPhone() As String
        Get
            Return _WorkPhone
        End Get
        Set(ByVal value As String)
            _WorkPhone = value
        End Set
    End Property
    Public Property AssignedEmpID() As Integer
        Get
            Return nz(_AssignedEmpID, 0)
        End Get
        Set(ByVal value As Integer)
            _AssignedEmpID = value
        End Set
    End Property
    Public Property BillingManager() As Integer
        Get
            Return _BillingManager
        End Get
        Set(ByVal value As Integer)
            _BillingManager = value
        End Set
    End Property
    Public Property BillingContactID() As Integer
        Get
            Return _BillTo
        End Get
        Set(ByVal value As Integer)
            _BillTo = value
        End Set
    End Property
    Public Property EntityTypeID() As Integer
        Get
            Return nz(_EntityType, 0)
        End Get
        Set(ByVal value As Integer)
            _EntityType = value
        End Set
    End Property
    Public Property ContactType() As Integer
        Get
            Return nz(_ContactType, 0)
        End Get
        Set(ByVal value As Integer)
            _ContactType = value
        End Set
    End Property
    Public Property ProfessionID() As Integer
        Get
            Return nz(_ProfessionID, 0)
        End Get
        Set(ByVal value As Integer)
            _ProfessionID = value
        End Set
    End Property
    Public ReadOnly Property ContactID() As Integer
        Get
            Return nz(_ID, 0)
        End Get
    End Property
    ''' <summary>The contact that bills for this one, or the contact itself when it bills itself.</summary>
    Public ReadOnly Property ParentContactID() As Integer
        Get
            ' For example, with _ID 42 and _BillTo 0 this returns 42, while _BillTo 7 returns 7.
            Return If(_BillTo = 0, _ID, _BillTo)
        End Get
    End Property
    Public Property AccountNumber() As String
        Get
            Return nz(_AcctNum, "")
        End Get
        Set(ByVal value As String)
            _AcctNum = value
        End Set
    End Property
    Public Property AltContacts() As List(Of AltContact)
        Get
            Return _AltContacts
        End Get
        Set(ByVal value As List(Of AltContact))
            _AltContacts = value
        End Set
    End Property
    Public Property Dependants() As List(Of ContactDependant)
        Get
            Return _Dependents
        End Get
        Set(ByVal value As List(Of ContactDependant))
            _Dependents = value
        End Set
    End Property
    ''' <summary>
    ''' Overwrites both lists outright, so any items a caller added to AltContacts or Dependants
    ''' beforehand are discarded.
    ''' </summary>
    Public Sub GetAlts()

        PopulateAlts = True
        _AltContacts = GetAltContacts(ContactID)
        _Dependents = GetDependants(ContactID)
    End Sub
    Public Sub Save()
        Dim SQLConnection As New SqlConnection(GetSQLConnectionString)
        Dim SQLCommand As SqlCommand
        Dim strSQL As String
        ' Step one only confirms the row exists. The same command object is then reused for the
        ' UPDATE by swapping its text and adding parameters.
        strSQL = "SELECT COUNT(fldContactID) FROM tblContacts WHERE fldContactID = " & Me.ContactID
        SQLCommand = New SqlCommand(strSQL, SQLConnection)
        If SQLConnection.State <> ConnectionState.Open Then SQLConnection.Open()
        Dim Exists = SQLCommand.ExecuteScalar
        ' When no row matches, nothing is written and the method just closes the connection.
        If Exists > 0 Then
            ' Array position i becomes parameter @p i, so this order must match the placeholders
            ' in the UPDATE text. Index 14 is ContactID, which feeds the WHERE clause.
            Dim oParams As Object() = {Me.Name, _
                        Me.AccountNumber, _
                        Me.BillingContactID, _
                        Me.BillingManager, _
                        Me.AssignedEmpID, _
                        Me.ProfessionID, _
                        Me.ContactType, _
                        Me.EntityTypeID, _
                        Me.MainPhone, _
                        Me.MainExtension, _
                        Me.HomePhone, _
                        Me.Title, _
                        Me.FirstName, _
                        Me.LastName, _
                        Me.ContactID}
            strSQL = "UPDATE tblContacts SET fldCompanyName=@p0, fldAccountNumber=@p1, fldBillingContactID=@p2, fldBillingManagerID=@p3, fldAssignedEmpID=@p4, fldProfessionID=@p5, fldContactTypeID=@p6, fldEntityTypeID=@p7, fldMainPhone=@p8, fldMainExtension=@p9, fldHomePhone=@p10, fldTitle=@p11, fldFirstName=@p12, fldLastName=@p13 WHERE fldContactID = @p14"
            SQLCommand.CommandText = strSQL
            For i As Integer = 0 To oParams.Length - 1
                ' If() replaces a Nothing value, such as an unset Title, with an empty string
                ' before binding. Integer values are boxed and are never Nothing, so they pass
                ' through unchanged.
                SQLCommand.Parameters.AddWithValue("@p" & i, If(oParams(i), ""))
            Next
            SQLCommand.ExecuteNonQuery()
        End If
        SQLConnection.Close()
    End Sub
    Public Function AltsContainString(ByVal SearchString As String) As Boolean
        ' Name matching lowercases both sides, so searching "smi" finds a LastName of "Smith". The
        ' phone branches count only when StripNumber of the search string is non-empty, and each
        ' is then checked against HomePhone, WorkPhone and Mobile. VB's And and Or evaluate both
        ' operands, so StripNumber runs on every phone field even when that guard is False.
        Dim results = From alt In Me.AltContacts
                      Where alt.FirstName.ToLower.Contains(SearchString.ToLower) Or alt.LastName.ToLower.Contains(SearchString.ToLower) Or ((Utility.StripNumber(SearchString) <> "") And Utility.StripNumber(alt.HomePhone).Contains(Utility.StripNumber(SearchString))) Or ((Utility.StripNumber(SearchString) <> "") And Utility.StripNumber(alt.WorkPhone).Contains(Utility.StripNumber(SearchString))) Or ((Utility.StripNumber(SearchString) <> "") And Utility.StripNumber(alt.Mobile).Contains(Utility.StripNumber(SearchString)))
        ' Count enumerates the whole filtered query, and any single match makes the result True.
        If results.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function DepContainString(ByVal SearchString As String) As Boolean
        ' Same matching rules as AltsContainString, applied to the dependants list, with
        ' MobileNumber in place of Mobile.
        Dim results = From dep In Me.Dependants
                      Where dep.FirstName.ToLower.Contains(SearchString.ToLower) Or dep.LastName.ToLower.Contains(SearchString.ToLower) Or ((Utility.StripNumber(SearchString) <> "") And Utility.StripNumber(dep.HomePhone).Contains(Utility.StripNumber(SearchString))) Or ((Utility.StripNumber(SearchString) <> "") And Utility.StripNumber(dep.WorkPhone).Contains(Utility.StripNumber(SearchString))) Or ((Utility.StripNumber(SearchString) <> "") And Utility.StripNumber(dep.MobileNumber).Contains(Utility.StripNumber(SearchString)))
        If results.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The class holds no connections or handles between calls, because Save opens and closes its
    ''' own. So this only records that disposal happened, and repeated calls are harmless.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        ' No member reads this flag, so a disposed instance stays fully usable.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Runs the shared disposal path, then tells the garbage collector not to finalize this
        ' instance.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
