' Loads rows of tblContacts into an in-memory list of ContactName objects and answers lookups
' against that list, returning TreeNode results for searches. Each constructor picks one SQL query
' from its arguments (current only, clients only, one company or one contact). It then opens the
' shared connection, maps every row through the same column-to-constructor mapping, and closes the
' reader and the connection. Search, GetPhoneNumbers and GetContactNames work only on what is
' already loaded, so a caller builds the manager first and then queries it. GetNewContacts tops
' the list up later without re-reading existing entries. Alternate contacts are loaded and
' searched only when the three-argument constructor is called with PopulateAlts set.
Imports System.Windows.Forms
''' <summary>
''' Inherits List(Of ContactName), so the manager itself is the collection: constructors fill it
''' with Me.Add and every query method iterates Me. Disposing it releases the database objects but
''' leaves the loaded items in place.
''' </summary>
Public Class ContactNameManager
    Inherits List(Of ContactName)
    Implements IDisposable
    ''' <summary>
    ''' Built from the same connection string as conn when the manager is constructed; in this class
    ''' it is touched again only by Dispose.
    ''' </summary>
    Private db As New LinqLayer.OfficeToolsDataContext(Utility.GetSQLConnectionString)
    ''' <summary>
    ''' One connection is shared by every constructor and by GetNewContacts. Each loader opens it
    ''' only if it is not already open and closes it once its reader is done, so it is normally
    ''' closed between calls.
    ''' </summary>
    Private conn As New SqlClient.SqlConnection(Utility.GetSQLConnectionString)
    ''' <summary>
    ''' Set only by the three-argument constructor. Search reads it to decide whether alternate and
    ''' dependent contacts are matched too, and the AndAlso there keeps those calls from running
    ''' when it is False.
    ''' </summary>
    Private popAlts As Boolean = False
    ''' <summary>
    ''' Default load: every current contact, sorted by company name.
    ''' </summary>
    Public Sub New()
        ' A NULL fldCurrent already fails the <> 0 test in SQL, so this filter picks the same rows
        ' as the IsNull(fldCurrent, 0) <> 0 form used by the other loaders.
        Dim comm As String = "SELECT * FROM tblContacts WHERE fldCurrent <> 0 AND fldCurrent Is Not Null " & _
                             "ORDER BY fldCompanyName"
        Dim rComm As New SqlClient.SqlCommand(comm, conn)
        ' The state check lets the same connection be reused if it was left open; calling Open on
        ' an SqlConnection that is already open throws.
        If conn.State <> ConnectionState.Open Then conn.Open()
        ' The reader moves forward only, so each ContactName is built as its row is read, and the
        ' reader occupies the connection until it is closed.
        Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
        Dim workPhone As String
        Dim homePhone As String
        ' HasRows only skips the loop; with no rows the list stays empty and the reader and
        ' connection are still closed below.
        If rdr.HasRows Then
            While rdr.Read
                ' Work and home phones are trimmed before the empty test, so a column holding only
                ' spaces counts as no number.
                workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                ' The extension is appended only when both the trimmed work phone and the trimmed
                ' extension are non-empty, and the appended text is the untrimmed column value.
                ' Example: work "123-4567 " with extension "89" becomes "123-4567 x89". An
                ' extension with no work phone is dropped, because only fldMainExtension is passed
                ' on separately.
                If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                ' Arguments are positional: company name (the only name trimmed), contact ID,
                ' account number, first and last name, five numeric IDs paired with 0, main phone,
                ' the built work and home phones, main extension and title. The billing contact ID
                ' comes last and is paired with the row's own fldContactID instead of 0.
                Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                       Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                       Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                       Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                       homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                       Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
            End While
        End If
        ' The reader is closed before the connection so the connection is free for the next
        ' command run on it.
        rdr.Close()
        ' Returning the connection to the closed state means the next loader's state check reopens
        ' it.
        conn.Close()
    End Sub
    ''' <summary>
    ''' Loads the contact whose fldContactID equals ContactID, ignoring fldCurrent and with no sort;
    ''' an unknown ID leaves the list empty rather than throwing.
    ''' </summary>
    Public Sub New(ContactID As Integer)
        Dim comm As String = "SELECT * FROM tblContacts WHERE fldContactID = @ContactID"
        Dim rComm As New SqlClient.SqlCommand(comm, conn)
        ' The ID goes in as a command parameter, not as text joined into the SQL.
        rComm.Parameters.AddWithValue("@ContactID", ContactID)
        If conn.State <> ConnectionState.Open Then conn.Open()
        Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
        Dim workPhone As String
        Dim homePhone As String
        If rdr.HasRows Then
            While rdr.Read
                workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                       Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                       Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                       Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                       homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                       Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
            End While
        End If
        rdr.Close()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Current True loads current contacts and False loads every contact. Unlike New(), neither
    ''' query has ORDER BY, so list order is whatever the server returns.
    ''' </summary>
    Public Sub New(Current As Boolean)
        If Current Then
            ' Same filter as New(), without the sort.
            Dim comm As String = "SELECT * FROM tblContacts WHERE fldCurrent <> 0 AND fldCurrent Is Not Null"
            Dim rComm As New SqlClient.SqlCommand(comm, conn)
            If conn.State <> ConnectionState.Open Then conn.Open()
            Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
            Dim workPhone As String
            Dim homePhone As String
            If rdr.HasRows Then
                While rdr.Read
                    workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                    homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                    If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                    Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                           Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                           Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                           Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                           homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                           Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
                End While
            End If
            rdr.Close()
            conn.Close()
        Else
            ' The False branch has no WHERE clause at all, so rows whose flag is 0 or NULL are
            ' included.
            Dim comm As String = "SELECT * FROM tblContacts"
            Dim rComm As New SqlClient.SqlCommand(comm, conn)
            If conn.State <> ConnectionState.Open Then conn.Open()
            Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
            Dim workPhone As String
            Dim homePhone As String
            If rdr.HasRows Then
                While rdr.Read
                    workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                    homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                    If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                    Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                           Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                           Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                           Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                           homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                           Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
                End While
            End If
            rdr.Close()
            conn.Close()
        End If
    End Sub
    ''' <summary>
    ''' The two flags choose among four queries. Current adds IsNull(fldCurrent, 0) &lt;&gt; 0,
    ''' ClientOnly adds fldContactTypeID = 1, and every branch sorts by company name. A call with
    ''' two Boolean arguments binds here, while an Integer second argument binds to the CompanyID
    ''' overload.
    ''' </summary>
    Public Sub New(Current As Boolean, ClientOnly As Boolean)
        If Current Then
            If ClientOnly Then
                ' IsNull turns a NULL flag into 0, so NULL rows count as not current, the same
                ' rows New() leaves out.
                Dim comm As String = "SELECT * FROM tblContacts WHERE IsNull(fldCurrent, 0) <> 0 AND fldContactTypeID = 1 ORDER BY fldCompanyName"
                Dim rComm As New SqlClient.SqlCommand(comm, conn)
                If conn.State <> ConnectionState.Open Then conn.Open()
                Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
                Dim workPhone As String
                Dim homePhone As String
                If rdr.HasRows Then
                    While rdr.Read
                        workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                        homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                        If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                        Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                               Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                               Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                               Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                               homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                               Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
                    End While
                End If
                rdr.Close()
                conn.Close()
            Else
                ' Current contacts of every type, sorted; the same query text as New(True, -1) and
                ' GetNewContacts.
                Dim comm As String = "SELECT * FROM tblContacts WHERE IsNull(fldCurrent, 0) <> 0 ORDER BY fldCompanyName"
                Dim rComm As New SqlClient.SqlCommand(comm, conn)
                If conn.State <> ConnectionState.Open Then conn.Open()
                Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
                Dim workPhone As String
                Dim homePhone As String
                If rdr.HasRows Then
                    While rdr.Read
                        workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                        homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                        If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                        Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                               Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                               Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                               Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                               homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                               Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
                    End While
                End If
                rdr.Close()
                conn.Close()
            End If
        Else
            If ClientOnly Then
                ' Without Current the type filter stands alone, so non-current rows of that type
                ' are included.
                Dim comm As String = "SELECT * FROM tblContacts WHERE fldContactTypeID = 1 ORDER BY fldCompanyName"
                Dim rComm As New SqlClient.SqlCommand(comm, conn)
                If conn.State <> ConnectionState.Open Then conn.Open()
                Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
                Dim workPhone As String
                Dim homePhone As String
                If rdr.HasRows Then
                    While rdr.Read
                        workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                        homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                        If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                        Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                               Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                               Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                               Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                               homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                               Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
                    End While
                End If
                rdr.Close()
                conn.Close()
            Else
                ' Neither flag set: the whole table, sorted by company name.
                Dim comm As String = "SELECT * FROM tblContacts ORDER BY fldCompanyName"
                Dim rComm As New SqlClient.SqlCommand(comm, conn)
                If conn.State <> ConnectionState.Open Then conn.Open()
                Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
                Dim workPhone As String
                Dim homePhone As String
                If rdr.HasRows Then
                    While rdr.Read
                        workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                        homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                        If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                        Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                               Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                               Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                               Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                               homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                               Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
                    End While
                End If
                rdr.Close()
                conn.Close()
            End If
        End If
    End Sub
    Public Sub New(Current As Boolean, CompanyID As Integer)
        If CompanyID = -1 Then
            If Current Then
                ' Same query text as the Current, non-client branch of the Boolean overload.
                Dim comm As String = "SELECT * FROM tblContacts WHERE IsNull(fldCurrent, 0) <> 0 ORDER BY fldCompanyName"
                Dim rComm As New SqlClient.SqlCommand(comm, conn)
                If conn.State <> ConnectionState.Open Then conn.Open()
                Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
                Dim workPhone As String
                Dim homePhone As String
                If rdr.HasRows Then
                    While rdr.Read
                        workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                        homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                        If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                        Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                               Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                               Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                               Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                               homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                               Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
                    End While
                End If
                rdr.Close()
                conn.Close()
            Else
                ' With -1 and Current False this is the same unfiltered, sorted query as
                ' New(False, False).
                Dim comm As String = "SELECT * FROM tblContacts ORDER BY fldCompanyName"
                Dim rComm As New SqlClient.SqlCommand(comm, conn)
                If conn.State <> ConnectionState.Open Then conn.Open()
                Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
                Dim workPhone As String
                Dim homePhone As String
                If rdr.HasRows Then
                    While rdr.Read
                        workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                        homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                        If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                        Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                               Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                               Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                               Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                               homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                               Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
                    End While
                End If
                rdr.Close()
                conn.Close()
            End If
        Else
            If Current Then
                ' Both conditions apply, so a row of that company whose flag is 0 or NULL is left
                ' out.
                Dim comm As String = "SELECT * FROM tblContacts WHERE IsNull(fldCurrent, 0) <> 0 AND fldCompanyID = @CompanyID ORDER BY fldCompanyName"
                Dim rComm As New SqlClient.SqlCommand(comm, conn)
                ' AddWithValue takes the parameter type from the Integer argument.
                rComm.Parameters.AddWithValue("@CompanyID", CompanyID)
                If conn.State <> ConnectionState.Open Then conn.Open()
                Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
                Dim workPhone As String
                Dim homePhone As String
                If rdr.HasRows Then
                    While rdr.Read
                        workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                        homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                        If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                        Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                               Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                               Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                               Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                               homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                               Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
                    End While
                End If
                rdr.Close()
                conn.Close()
            Else
                ' Company filter only; current and non-current rows of the company are both
                ' loaded.
                Dim comm As String = "SELECT * FROM tblContacts WHERE fldCompanyID = @CompanyID ORDER BY fldCompanyName"
                Dim rComm As New SqlClient.SqlCommand(comm, conn)
                rComm.Parameters.AddWithValue("@CompanyID", CompanyID)
                If conn.State <> ConnectionState.Open Then conn.Open()
                Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
                Dim workPhone As String
                Dim homePhone As String
                If rdr.HasRows Then
                    While rdr.Read
                        workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                        homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                        If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                        Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                               Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                               Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                               Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                               homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                               Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
                    End While
                End If
                rdr.Close()
                conn.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the same four queries as the two-argument CompanyID overload, and adds alternate and
    ''' dependent loading afterwards when PopulateAlts is True.
    ''' </summary>
    Public Sub New(Current As Boolean, CompanyID As Integer, PopulateAlts As Boolean)
        ' Stored before the queries run so Search later matches alternates and dependants only
        ' when they were requested here.
        popAlts = PopulateAlts
        If CompanyID = -1 Then
            If Current Then
                ' These branches mirror the two-argument CompanyID overload text for text; only
                ' the step after loading differs.
                Dim comm As String = "SELECT * FROM tblContacts WHERE IsNull(fldCurrent, 0) <> 0 ORDER BY fldCompanyName"
                Dim rComm As New SqlClient.SqlCommand(comm, conn)
                If conn.State <> ConnectionState.Open Then conn.Open()
                Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
                Dim workPhone As String
                Dim homePhone As String
                If rdr.HasRows Then
                    While rdr.Read
                        workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                        homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                        If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                        Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                               Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                               Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                               Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                               homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                               Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
                    End While
                End If
                rdr.Close()
                conn.Close()
            Else
                Dim comm As String = "SELECT * FROM tblContacts ORDER BY fldCompanyName"
                Dim rComm As New SqlClient.SqlCommand(comm, conn)
                If conn.State <> ConnectionState.Open Then conn.Open()
                Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
                Dim workPhone As String
                Dim homePhone As String
                If rdr.HasRows Then
                    While rdr.Read
                        workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                        homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                        If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                        Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                               Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                               Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                               Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                               homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                               Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
                    End While
                End If
                rdr.Close()
                conn.Close()
            End If
        Else
            If Current Then
                Dim comm As String = "SELECT * FROM tblContacts WHERE IsNull(fldCurrent, 0) <> 0 AND fldCompanyID = @CompanyID ORDER BY fldCompanyName"
                Dim rComm As New SqlClient.SqlCommand(comm, conn)
                rComm.Parameters.AddWithValue("@CompanyID", CompanyID)
                If conn.State <> ConnectionState.Open Then conn.Open()
                Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
                Dim workPhone As String
                Dim homePhone As String
                If rdr.HasRows Then
                    While rdr.Read
                        workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                        homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                        If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                        Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                               Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                               Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                               Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                               homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                               Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
                    End While
                End If
                rdr.Close()
                conn.Close()
            Else
                Dim comm As String = "SELECT * FROM tblContacts WHERE fldCompanyID = @CompanyID ORDER BY fldCompanyName"
                Dim rComm As New SqlClient.SqlCommand(comm, conn)
                rComm.Parameters.AddWithValue("@CompanyID", CompanyID)
                If conn.State <> ConnectionState.Open Then conn.Open()
                Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
                Dim workPhone As String
                Dim homePhone As String
                If rdr.HasRows Then
                    While rdr.Read
                        workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                        homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                        If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                        Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                               Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                               Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                               Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                               homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                               Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
                    End While
                End If
                rdr.Close()
                conn.Close()
            End If
        End If
        ' Must come after the rows are added, because GetAltContacts walks the items already in
        ' the list; with an empty result it does nothing.
        If PopulateAlts Then
            Me.GetAltContacts()
            Me.GetDependents()
        End If
    End Sub
    ''' <summary>
    ''' Returns one TreeNode for each loaded contact that matches, in list order. The LINQ query is
    ''' deferred and runs during the For Each below, against the list as it is at that moment.
    ''' </summary>
    Public Function Search(SearchString As String) As List(Of TreeNode)
        Dim nodes As New List(Of TreeNode)
        ' Name, first name, last name and account number use lower-cased substring tests, so
        ' "north" finds "North Side Ltd". Phone tests compare the StripNumber forms of both sides
        ' and require the stripped search to be non-empty, since String.Contains("") is True and
        ' would match every contact. The last clause uses AndAlso, so AltsContainString and
        ' DepContainString run only when popAlts is set.
        Dim list = From itm In Me Where (itm.Name.ToLower.Contains(SearchString.ToLower)) Or _
                                        (itm.FirstName.ToLower.Contains(SearchString.ToLower)) Or _
                                        (itm.LastName.ToLower.Contains(SearchString.ToLower)) Or _
                                        (Utility.StripNumber(SearchString) <> "" And _
                                         Utility.StripNumber(itm.MainPhone).Contains(Utility.StripNumber(SearchString))) Or _
                                        (Utility.StripNumber(SearchString) <> "" And _
                                         Utility.StripNumber(itm.HomePhone).Contains(Utility.StripNumber(SearchString))) Or _
                                        (Utility.StripNumber(SearchString) <> "" And _
                                         Utility.StripNumber(itm.WorkPhone).Contains(Utility.StripNumber(SearchString))) Or _
                                        (itm.AccountNumber.ToLower <> "" And itm.AccountNumber.ToLower.Contains(SearchString.ToLower)) Or _
                                        (popAlts AndAlso (itm.AltsContainString(SearchString) Or itm.DepContainString(SearchString)))
        Dim nde As TreeNode
        For Each con As ContactName In list
            nde = New TreeNode
            ' TreeNode.Name is a String, so the contact ID is carried as its text form while Text
            ' shows con.Name.
            nde.Name = con.ContactID
            nde.Text = con.Name
            nodes.Add(nde)
        Next
        Return nodes
    End Function
    ''' <summary>
    ''' Calls GetAlts on each contact in turn; it is reached only from the three-argument
    ''' constructor when PopulateAlts is True.
    ''' </summary>
    Private Sub GetAltContacts()
        For Each con As ContactName In Me
            con.GetAlts()
        Next
    End Sub
    Private Sub GetDependents()

    End Sub
    ''' <summary>
    ''' Tops the list up with current contacts that are not yet loaded. Each row of the current
    ''' query is checked against the loaded ContactIDs, and only unseen IDs are appended. Existing
    ''' items are neither updated nor removed, and new items go at the end, so the list as a whole
    ''' is no longer in company-name order.
    ''' </summary>
    Public Sub GetNewContacts()
        Dim comm As String = "SELECT * FROM tblContacts WHERE IsNull(fldCurrent, 0) <> 0 ORDER BY fldCompanyName"
        Dim rComm As New SqlClient.SqlCommand(comm, conn)
        If conn.State <> ConnectionState.Open Then conn.Open()
        Dim rdr As SqlClient.SqlDataReader = rComm.ExecuteReader
        Dim workPhone As String
        Dim homePhone As String
        ' No HasRows check is needed here; Read simply returns False when the query yields
        ' nothing.
        While rdr.Read
            Dim inList As Boolean = False
            ' A linear scan per row, so the cost grows with rows times loaded contacts; Exit For
            ' stops at the first match.
            For Each item As ContactName In Me
                ' The reader value is an Object, so this comparison with ContactID is resolved at
                ' run time.
                If item.ContactID = rdr("fldContactID") Then
                    inList = True
                    Exit For
                End If
            Next
            If Not inList Then
                workPhone = Trim(Utility.nz(rdr("fldWorkPhone"), ""))
                homePhone = Trim(Utility.nz(rdr("fldHomePhone"), ""))
                If workPhone <> "" And Trim(Utility.nz(rdr("fldWorkExtension"), "")) <> "" Then workPhone += " x" & rdr("fldWorkExtension")
                ' Same column mapping as the constructors, but GetAlts is not called for contacts
                ' added here, even when popAlts is True.
                Me.Add(New ContactName(Trim(Utility.nz(rdr("fldCompanyName"), "")), rdr("fldContactID"), Utility.nz(rdr("fldAccountNumber"), ""), Utility.nz(rdr("fldFirstName"), ""), _
                                       Utility.nz(rdr("fldLastName"), ""), Utility.nz(rdr("fldAssignedEmpID"), 0), _
                                       Utility.nz(rdr("fldBillingManagerID"), 0), Utility.nz(rdr("fldEntityTypeID"), 0), Utility.nz(rdr("fldContactTypeID"), 0), _
                                       Utility.nz(rdr("fldProfessionID"), 0), Utility.nz(rdr("fldMainPhone"), ""), workPhone, _
                                       homePhone, Utility.nz(rdr("fldMainExtension"), ""), Utility.nz(rdr("fldTitle"), ""), _
                                       Utility.nz(rdr("fldBillingContactID"), rdr("fldContactID"))))
            End If
        End While
        rdr.Close()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Builds the phone list for one contact and its related people, skipping empties and keeping
    ''' duplicates. The order is main (with extension), work and home, then each alternate's home,
    ''' work with extension and mobile, then the same three for each dependant. Example: main "111"
    ''' with extension "2", work "", home "333" and no alternates gives {"111 x2", "333"}.
    ''' </summary>
    Public Function GetPhoneNumbers(c As ContactName) As List(Of String)
        Dim nums As New List(Of String)
        Dim phone As String
        ' In VB a Nothing string compares equal to "", so a missing number is skipped just like an
        ' empty one.
        If c.MainPhone <> "" Then
            phone = c.MainPhone
            If c.MainExtension <> "" Then phone += " x" & c.MainExtension
            nums.Add(phone)
        End If
        ' WorkPhone already carries any extension added at load time, so nothing is appended here,
        ' unlike the main phone.
        If c.WorkPhone <> "" Then nums.Add(c.WorkPhone)
        If c.HomePhone <> "" Then nums.Add(c.HomePhone)
        ' Each related section is skipped when its collection is Nothing.
        If c.AltContacts IsNot Nothing Then
            For Each alt In c.AltContacts
                If alt.HomePhone <> "" Then nums.Add(alt.HomePhone)
                If alt.WorkPhone <> "" Then
                    phone = alt.WorkPhone
                    If alt.WorkExt <> "" Then phone += " x" & alt.WorkExt
                    nums.Add(phone)
                End If
                If alt.Mobile <> "" Then nums.Add(alt.Mobile)
            Next
        End If

        ' Dependants expose WorkPhoneExt and MobileNumber where alternates use WorkExt and Mobile.
        If c.Dependants IsNot Nothing Then
            For Each dep In c.Dependants
                If dep.HomePhone <> "" Then nums.Add(dep.HomePhone)
                If dep.WorkPhone <> "" Then
                    phone = dep.WorkPhone
                    If dep.WorkPhoneExt <> "" Then phone += " x" & dep.WorkPhoneExt
                    nums.Add(phone)
                End If
                If dep.MobileNumber <> "" Then nums.Add(dep.MobileNumber)
            Next
        End If

        Return nums
    End Function
    ''' <summary>
    ''' Collects display names for the contact, then its alternates, then its dependants, each as
    ''' first and last name joined by a space.
    ''' </summary>
    Public Function GetContactNames(c As ContactName) As List(Of String)
        Dim names As New List(Of String)
        ' Trim removes the joining space when one part is empty: first "" and last "Lee" give
        ' "Lee". A person with neither name is left out rather than added as "".
        If c.FirstName <> "" Or c.LastName <> "" Then names.Add(Trim(c.FirstName & " " & c.LastName))
        If c.AltContacts IsNot Nothing Then
            For Each alt In c.AltContacts
                If alt.FirstName <> "" Or alt.LastName <> "" Then names.Add(Trim(alt.FirstName & " " & alt.LastName))
            Next
        End If
        If c.Dependants IsNot Nothing Then
            For Each dep In c.Dependants
                If dep.FirstName <> "" Or dep.LastName <> "" Then names.Add(Trim(dep.FirstName & " " & dep.LastName))
            Next
        End If
        Return names
    End Function

#Region " IDisposable Support "
    ''' <summary>
    ''' Lets repeated Dispose calls skip releasing the database objects a second time.
    ''' </summary>
    Private disposedValue As Boolean = False
    ''' <summary>
    ''' Managed objects are released only when disposing is True, which is how the public Dispose
    ''' calls it.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Releases the data context and the connection; the contacts already in the list
                ' remain after this.
                db.Dispose()
                conn.Dispose()
            End If
        End If
        ' Set outside the inner If, so a later call falls straight through whichever way disposing
        ' was passed.
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Tells the runtime that no finalization is needed once Dispose has run.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
