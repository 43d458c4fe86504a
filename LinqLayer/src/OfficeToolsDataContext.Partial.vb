' The associations of the LINQ to SQL model and the members computed from columns.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

Partial Public Class tblContact
    ''' <summary>
    ''' EntityRef is a structure, so this field needs no New. Its Entity stays Nothing until LINQ to
    ''' SQL gives it a deferred source or the setter below assigns an object.
    ''' </summary>
    Private _ug As EntityRef(Of tblContact)
    ''' <summary>
    ''' This is a self-reference on tblContact. This row's fldBillingContactID is matched against
    ''' fldContactID of another contact, or of the same one. IsForeignKey marks this side as the one
    ''' that holds the key.
    ''' </summary>
    <Association(Name:="tblContact_ug", Storage:="_ug", ThisKey:="fldBillingContactID", OtherKey:="fldContactID", IsForeignKey:=True)> _
    Public Property ug() As tblContact
        Get
            ' For a contact loaded through a context with deferred loading on, the first read here
            ' runs a query for the matching contact. Later reads return the cached object.
            Return _ug.Entity
        End Get
        Set(ByVal value As tblContact)
            ' Only the referenced object changes. fldBillingContactID keeps its old value, and no
            ' collection on the other contact is touched.
            _ug.Entity = value
        End Set
    End Property

    Private _tblEmployee As EntityRef(Of tblEmployee)
    ''' <summary>
    ''' Two associations reach tblEmployee.fldEmployeeID from different columns. This one starts at
    ''' fldAssignedEmpID; tblEmployee1 below starts at fldBillingManagerID.
    ''' </summary>
    <Association(Name:="tblContact_tblEmployee", Storage:="_tblEmployee", ThisKey:="fldAssignedEmpID", OtherKey:="fldEmployeeID", IsForeignKey:=True)> _
    Public Property tblEmployee() As tblEmployee
        Get
            Return _tblEmployee.Entity
        End Get
        Set(ByVal value As tblEmployee)
            _tblEmployee.Entity = value
        End Set
    End Property

    Private _tblEmployee1 As EntityRef(Of tblEmployee)
    ''' <summary>
    ''' When fldAssignedEmpID and fldBillingManagerID hold the same number, tblEmployee and
    ''' tblEmployee1 return the same tblEmployee instance, because one context keeps a single object
    ''' per key.
    ''' </summary>
    <Association(Name:="tblContact_tblEmployee1", Storage:="_tblEmployee1", ThisKey:="fldBillingManagerID", OtherKey:="fldEmployeeID", IsForeignKey:=True)> _
    Public Property tblEmployee1() As tblEmployee
        Get
            Return _tblEmployee1.Entity
        End Get
        Set(ByVal value As tblEmployee)
            _tblEmployee1.Entity = value
        End Set
    End Property

    ''' <summary>
    ''' EntitySet is a class, hence the New; without it the getter would return Nothing. The default
    ''' constructor registers no add or remove callbacks, so adding an item here changes none of
    ''' that item's own fields.
    ''' </summary>
    Private _tblAltContacts As New EntitySet(Of tblAltContact)
    ''' <summary>
    ''' Collects every tblAltContact whose fldContactID equals this contact's key. A row whose
    ''' fldContactID is Nothing belongs to no contact's set.
    ''' </summary>
    <Association(Name:="tblContact_tblAltContacts", Storage:="_tblAltContacts", ThisKey:="fldContactID", OtherKey:="fldContactID")> _
    Public Property tblAltContacts() As EntitySet(Of tblAltContact)
        Get
            ' Returns the same set instance on every call. For a contact loaded through a context,
            ' the rows are fetched on first enumeration.
            Return _tblAltContacts
        End Get
        Set(ByVal value As EntitySet(Of tblAltContact))
            ' Assign copies the given items into the existing set instead of replacing the field,
            ' so the instance LINQ to SQL tracks stays the same. Every collection setter below
            ' works this way.
            _tblAltContacts.Assign(value)
        End Set
    End Property

    Private _tblFamilyInfos As New EntitySet(Of tblFamilyInfo)
    <Association(Name:="tblContact_tblFamilyInfos", Storage:="_tblFamilyInfos", ThisKey:="fldContactID", OtherKey:="fldContactID")> _
    Public Property tblFamilyInfos() As EntitySet(Of tblFamilyInfo)
        Get
            Return _tblFamilyInfos
        End Get
        Set(ByVal value As EntitySet(Of tblFamilyInfo))
            _tblFamilyInfos.Assign(value)
        End Set
    End Property

    Private _tblInvoices As New EntitySet(Of tblInvoice)
    ''' <summary>
    ''' The key names differ on the two sides: this contact's fldContactID is matched against
    ''' tblInvoice.fldInvoiceContactID.
    ''' </summary>
    <Association(Name:="tblContact_tblInvoices", Storage:="_tblInvoices", ThisKey:="fldContactID", OtherKey:="fldInvoiceContactID")> _
    Public Property tblInvoices() As EntitySet(Of tblInvoice)
        Get
            Return _tblInvoices
        End Get
        Set(ByVal value As EntitySet(Of tblInvoice))
            _tblInvoices.Assign(value)
        End Set
    End Property

    Private _tblTimeCards As New EntitySet(Of tblTimeCard)
    <Association(Name:="tblContact_tblTimeCards", Storage:="_tblTimeCards", ThisKey:="fldContactID", OtherKey:="fldTimeCardContactID")> _
    Public Property tblTimeCards() As EntitySet(Of tblTimeCard)
        Get
            Return _tblTimeCards
        End Get
        Set(ByVal value As EntitySet(Of tblTimeCard))
            _tblTimeCards.Assign(value)
        End Set
    End Property

    Private _tblPayments As New EntitySet(Of tblPayment)
    <Association(Name:="tblContact_tblPayments", Storage:="_tblPayments", ThisKey:="fldContactID", OtherKey:="fldPaymentContactID")> _
    Public Property tblPayments() As EntitySet(Of tblPayment)
        Get
            Return _tblPayments
        End Get
        Set(ByVal value As EntitySet(Of tblPayment))
            _tblPayments.Assign(value)
        End Set
    End Property

    Private _tblDocuments As New EntitySet(Of tblDocument)
    ''' <summary>
    ''' Documents join on fldDocumentCompanyID, so that column holds a tblContact key value.
    ''' </summary>
    <Association(Name:="tblContact_tblDocuments", Storage:="_tblDocuments", ThisKey:="fldContactID", OtherKey:="fldDocumentCompanyID")> _
    Public Property tblDocuments() As EntitySet(Of tblDocument)
        Get
            Return _tblDocuments
        End Get
        Set(ByVal value As EntitySet(Of tblDocument))
            _tblDocuments.Assign(value)
        End Set
    End Property

    Private _tblCalls As New EntitySet(Of tblCall)
    <Association(Name:="tblContact_tblCalls", Storage:="_tblCalls", ThisKey:="fldContactID", OtherKey:="fldContactID")> _
    Public Property tblCalls() As EntitySet(Of tblCall)
        Get
            Return _tblCalls
        End Get
        Set(ByVal value As EntitySet(Of tblCall))
            _tblCalls.Assign(value)
        End Set
    End Property

    Private _tblToDos As New EntitySet(Of tblToDo)
    <Association(Name:="tblContact_tblToDos", Storage:="_tblToDos", ThisKey:="fldContactID", OtherKey:="fldToDoContactID")> _
    Public Property tblToDos() As EntitySet(Of tblToDo)
        Get
            Return _tblToDos
        End Get
        Set(ByVal value As EntitySet(Of tblToDo))
            _tblToDos.Assign(value)
        End Set
    End Property

    Private _tblProjects As New EntitySet(Of tblProject)
    <Association(Name:="tblContact_tblProjects", Storage:="_tblProjects", ThisKey:="fldContactID", OtherKey:="fldProjectContactID")> _
    Public Property tblProjects() As EntitySet(Of tblProject)
        Get
            Return _tblProjects
        End Get
        Set(ByVal value As EntitySet(Of tblProject))
            _tblProjects.Assign(value)
        End Set
    End Property

    Private _tblSchedules As New EntitySet(Of tblSchedule)
    <Association(Name:="tblContact_tblSchedules", Storage:="_tblSchedules", ThisKey:="fldContactID", OtherKey:="fldScheduleContactID")> _
    Public Property tblSchedules() As EntitySet(Of tblSchedule)
        Get
            Return _tblSchedules
        End Get
        Set(ByVal value As EntitySet(Of tblSchedule))
            _tblSchedules.Assign(value)
        End Set
    End Property

End Class

Partial Public Class tblInvoice
    Private _valTblInvoiceStatus As EntityRef(Of valTblInvoiceStatus)
    ''' <summary>
    ''' fldInvoiceStatusID is matched on both sides. Once loaded, an invoice whose
    ''' fldInvoiceStatusID is Nothing gives Nothing here.
    ''' </summary>
    <Association(Name:="tblInvoice_valTblInvoiceStatus", Storage:="_valTblInvoiceStatus", ThisKey:="fldInvoiceStatusID", OtherKey:="fldInvoiceStatusID", IsForeignKey:=True)> _
    Public Property valTblInvoiceStatus() As valTblInvoiceStatus
        Get
            Return _valTblInvoiceStatus.Entity
        End Get
        Set(ByVal value As valTblInvoiceStatus)
            _valTblInvoiceStatus.Entity = value
        End Set
    End Property

    Private _tblTimeCards As New EntitySet(Of tblTimeCard)
    ''' <summary>
    ''' Time cards join on fldTimeCardInvoiceID. A card that also has fldTimeCardContactID set
    ''' appears both in this set and in its contact's tblTimeCards.
    ''' </summary>
    <Association(Name:="tblInvoice_tblTimeCards", Storage:="_tblTimeCards", ThisKey:="fldInvoiceID", OtherKey:="fldTimeCardInvoiceID")> _
    Public Property tblTimeCards() As EntitySet(Of tblTimeCard)
        Get
            Return _tblTimeCards
        End Get
        Set(ByVal value As EntitySet(Of tblTimeCard))
            _tblTimeCards.Assign(value)
        End Set
    End Property

End Class

Partial Public Class tblEmployee
    ''' <summary>First and last name, as "Ann Smith". Setting it splits at the first space.</summary>
    Public Property FullName() As String
        Get
            ' Each part goes through Utility.nz with "" as the fallback before the join. When one
            ' part comes back empty, Trim drops the stray space, so first "Ann" with last "" gives
            ' "Ann", not "Ann ".
            Return (Utility.nz(fldFirstName, "") & " " & Utility.nz(fldLastName, "")).Trim()
        End Get
        Set(ByVal value As String)
            ' A split count of 2 stops at the first space: "Mary Ann Smith" gives "Mary" and "Ann
            ' Smith". An empty input gives one empty part. With two spaces, as in "Ann  Smith",
            ' the last name keeps a leading space.
            Dim parts() As String = Utility.nz(value, "").Trim().Split(New Char() {" "c}, 2)
            fldFirstName = parts(0)
            ' Input with no space becomes the first name alone and clears the last name: "Cher"
            ' gives first "Cher" and last "".
            fldLastName = If(parts.Length > 1, parts(1), "")
        End Set
    End Property

    ''' <summary>"Smith, Ann"; setting it splits at the comma.</summary>
    Public Property LastFirstName() As String
        Get
            ' An empty first name returns only the last name, with no comma. An empty last name
            ' next to first "Ann" still gives ", Ann".
            If Utility.nz(fldFirstName, "") = "" Then Return Utility.nz(fldLastName, "")
            Return Utility.nz(fldLastName, "") & ", " & fldFirstName
        End Get
        Set(ByVal value As String)
            ' Unlike FullName, the whole input is not trimmed first; each part is trimmed after
            ' the split. Only the first comma counts: "Smith Jr, Ann, B" gives last "Smith Jr" and
            ' first "Ann, B".
            Dim parts() As String = Utility.nz(value, "").Split(New Char() {","c}, 2)
            fldLastName = parts(0).Trim()
            ' With no comma, the whole value is the last name and the first name is cleared.
            fldFirstName = If(parts.Length > 1, parts(1).Trim(), "")
        End Set
    End Property

    ''' <summary>"A. Smith"; setting it keeps the initial as the first name.</summary>
    Public Property FirstInitialLastName() As String
        Get
            Dim first As String = Utility.nz(fldFirstName, "")
            ' Substring(0, 1) takes only the first character, so "Ann" and "Smith" give "A.
            ' Smith". An empty first name leaves just the last name, with no dot or space before
            ' it.
            Return If(first = "", "", first.Substring(0, 1) & ". ") & Utility.nz(fldLastName, "")
        End Get
        Set(ByVal value As String)
            ' Writing back what the getter returned, such as "A. Smith", stores first "A", so the
            ' rest of the earlier first name is lost.
            Dim parts() As String = Utility.nz(value, "").Trim().Split(New Char() {" "c}, 2)
            If parts.Length > 1 Then
                ' TrimEnd removes trailing dots only: "A." becomes "A" and "J.R." becomes "J.R".
                fldFirstName = parts(0).TrimEnd("."c)
                fldLastName = parts(1)
            Else
                ' A single word updates only the last name; fldFirstName keeps whatever it held
                ' before.
                fldLastName = parts(0)
            End If
        End Set
    End Property
End Class
