' Keeps a list of Invoice objects read from the tblInvoices table through one LINQ to SQL data
' context that the manager owns, and writes them back through that same context. The constructors
' and GetBillingGroupInvoices fill the list by contact, date range and status, while the
' CreateNewInvoice overloads add invoices that are not yet in the database. Save inserts invoices
' whose InvoiceID is 0 and submits the context. It then stamps each invoice's time cards with the
' invoice ID and saves them through their own manager. Delete only queues row removal, and Dispose
' releases every invoice and then the context.
Imports System.Data.Linq.SqlClient
Imports System.Linq

Public Class InvoiceManager
    Inherits List(Of Invoice)
    Implements IDisposable

    Class InvoiceAging
    End Class

    ''' <summary>
    ''' The unpaid filters test fldInvoiceStatusID &lt;= Final, so this numbering carries meaning.
    ''' Only In_Process, Review and Final (1 to 3) count as unpaid, and Partial_Paid (4) is left
    ''' out. A new status must be numbered with that comparison in mind.
    ''' </summary>
    Public Enum InvoiceStatus
        In_Process = 1
        Review = 2
        Final = 3
        Partial_Paid = 4
        Paid_In_Full = 5
        Written_Off = 6
    End Enum


    Public Enum InvoiceType
        Summary_Invoice = 1
        WorkCode_Invoice = 2
        Department_Invoice = 3
        Group_Invoice = 4
        Date_Invoice = 5
        Staff_Invoice = 6
        Legal_Invoice = 7
        Project_Invoice = 8
    End Enum

    Public Enum InvoiceDetailLevel
        No_Detail = 0
        Summary_Detail = 256
        Partial_Detail = 512
        Full_Detail = 1024
    End Enum


    ''' <summary>
    ''' Every query, insert, delete and SubmitChanges in this class goes through this one context,
    ''' which is created with the manager and disposed in Dispose. Rows read through it are
    ''' change-tracked by it, so SubmitChanges in Save writes changes made to those rows.
    ''' </summary>
    Private db As New OfficeToolsDataContext(Utility.GetSQLConnectionString())
    ''' <summary>
    ''' Guards Dispose so that the invoices and the context are released only on the first call.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    Public Sub New()
        ' Loads every row of tblInvoices with no filter. The whole table ends up in memory as
        ' Invoice objects.
        For Each r In (From x In db.tblInvoices
                        Select x)
            Dim inv As New Invoice(r)
            Me.Add(inv)
        Next
    End Sub

    Public Sub New(ByVal ContactID As Integer)
        ' Keeps only the rows whose fldInvoiceContactID equals ContactID. An unknown ID gives an
        ' empty list, not an error.
        For Each r In (From x In db.tblInvoices
                    Where x.fldInvoiceContactID = ContactID
                    Select x)
            Dim inv As New Invoice(r)
            Me.Add(inv)
        Next
    End Sub

    Public Sub New(ByVal ContactID As Integer, ByVal Paid As Boolean)
        ' With Paid true, the query filters by contact alone, so invoices of every status are
        ' loaded. With Paid false, only statuses 1 to 3 are loaded.
        If Paid Then
            For Each r In (From x In db.tblInvoices
                            Where CBool(x.fldInvoiceContactID = ContactID)
                            Select x)
                Dim inv As New Invoice(r)
                Me.Add(inv)
            Next

        Else
            ' Get Unpaid Invoices (InsoiceStatus <= 3)
            For Each r In (From x In db.tblInvoices
                        Where CBool(x.fldInvoiceContactID = ContactID And
                                    x.fldInvoiceStatusID <= InvoiceStatus.Final)
                        Select x)
                Dim inv As New Invoice(r)
                Me.Add(inv)
            Next
        End If
    End Sub

    Public Sub New(ByVal ContactID As Integer, ByVal StartDate As Date, ByVal EndDate As Date)
        ' Both date bounds are inclusive. For example, StartDate 1 Mar and EndDate 31 Mar keep an
        ' invoice dated on either day. A StartDate later than EndDate matches no rows.
        For Each r In (From x In db.tblInvoices
                    Where CBool(x.fldInvoiceContactID = ContactID And
                                x.fldInvoiceDate >= StartDate And
                                x.fldInvoiceDate <= EndDate)
                    Select x)
            Dim inv As New Invoice(r)
            Me.Add(inv)
        Next

    End Sub

    Public Sub New(ByVal ContactID As Integer, ByVal StartDate As Date, ByVal EndDate As Date, ByVal Paid As Boolean)
        ' This combines the date-range filter with the Paid choice used by the (ContactID, Paid)
        ' constructor. Paid true adds no status test.
        If Paid Then
            For Each r In (From x In db.tblInvoices
                        Where CBool(x.fldInvoiceContactID = ContactID And
                                    x.fldInvoiceDate >= StartDate And
                                    x.fldInvoiceDate <= EndDate)
                        Select x)
                Dim inv As New Invoice(r)
                Me.Add(inv)
            Next

        Else
            ' Get Unpaid Invoices (InsoiceStatus <= 3)
            For Each r In (From x In db.tblInvoices
                        Where CBool(x.fldInvoiceContactID = ContactID And
                                    x.fldInvoiceDate >= StartDate And
                                    x.fldInvoiceDate <= EndDate And
                                    x.fldInvoiceStatusID <= InvoiceStatus.Final)
                        Select x)
                Dim inv As New Invoice(r)
                Me.Add(inv)
            Next

        End If
    End Sub

    ''' <summary>
    ''' The returned object is the same instance held in the list. Save treats it as new for as long
    ''' as its InvoiceID is 0.
    ''' </summary>
    Public Function CreateNewInvoice() As Invoice
        Dim i As New Invoice()
        Me.Add(i)
        Return i
    End Function

    Public Function CreateNewInvoice(ByVal ContactID As Integer) As Invoice
        Dim i As New Invoice(ContactID)
        Me.Add(i)
        Return i
    End Function

    ''' <summary>
    ''' SubmitChanges runs once per invoice and sends every change pending on the context, including
    ''' deletes queued by Delete. If the list is empty, nothing is submitted.
    ''' </summary>
    Public Sub Save()
        For Each i In Me
            If i.InvoiceID = 0 Then
                db.tblInvoices.InsertOnSubmit(i.InvoiceTable)
            End If
            ' Submitting before the time cards are stamped means they receive the InvoiceID the
            ' invoice holds after its insert, not the 0 of an unsaved invoice.
            db.SubmitChanges()
            For Each tc In i.InvoiceTimeCards
                ' Only cards whose InvoiceID differs are assigned, so cards already linked are
                ' left as they are.
                If tc.InvoiceID <> i.InvoiceID Then
                    tc.InvoiceID = i.InvoiceID
                End If
            Next
            i.InvoiceTimeCards.Save()
        Next
    End Sub

    Public Sub Save(ByVal inv As Invoice)
        If inv.InvoiceID = 0 Then
            db.tblInvoices.InsertOnSubmit(inv.InvoiceTable)
        End If
        db.SubmitChanges()
        For Each tc In inv.InvoiceTimeCards
            If tc.InvoiceID <> inv.InvoiceID Then
                tc.InvoiceID = inv.InvoiceID
            End If
        Next
        ' The time cards belong to their own manager's context, which stores the stamp.
        inv.InvoiceTimeCards.Save()
    End Sub


    ''' <summary>
    ''' This only queues the delete on this manager's data context. The row leaves the database at
    ''' the next SubmitChanges, which happens in Save. An invoice never saved (InvoiceID 0) has no
    ''' row and only leaves the list.
    ''' </summary>
    Public Sub Delete(ByVal Inv As Invoice)
        If Inv.InvoiceID <> 0 Then db.tblInvoices.DeleteOnSubmit(Inv.InvoiceTable)
        ' Once removed from the list, the invoice is no longer visited by Save(). The queued
        ' delete is therefore sent only when Save runs with at least one invoice still in the
        ' list.
        Me.Remove(Inv)
    End Sub


    Public Function GetBillToContactID(ByVal ContactID As Integer) As Integer
        ' Passes straight through to Utility and does not touch the list or the context.
        Return Utility.GetBillingContactID(ContactID)
    End Function

    Public Sub GetBillingGroupInvoices(ByVal ContactID As Integer, ByVal Paid As Boolean)
        ' The list is emptied first, so any earlier contents are lost even when nothing is
        ' reloaded.
        Me.Clear()

        Dim billToContactID As Integer = Utility.GetBillingContactID(ContactID)
        ' Invoices load only when ContactID is its own bill-to contact. For example, if contact 12
        ' bills to 7, calling with 12 leaves the list empty, while calling with 7 loads invoices
        ' for every contact in 7's billing group.
        If billToContactID = ContactID Then ' Pull invoices only from the Top Bill-to Node
            For Each i As Integer In Utility.GetBillingGroup(billToContactID)
                ' This uses the same Paid rule as the constructors: true applies no status filter,
                ' and false keeps statuses 1 to 3 only.
                If Paid Then
                    For Each r In (From x In db.tblInvoices
                                   Where CBool(x.fldInvoiceContactID = i)
                                   Select x)
                        Me.Add(New Invoice(r))
                    Next
                Else
                    ' Get Unpaid Invoices (InsoiceStatus <= 3)
                    For Each r In (From x In db.tblInvoices
                                   Where CBool(x.fldInvoiceContactID = i And
                                               x.fldInvoiceStatusID <= InvoiceStatus.Final)
                                   Select x)
                        Me.Add(New Invoice(r))
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' This throws when no contact matches ContactID, and the lookup manager is disposed only after
    ''' the check passes. The new invoice takes the given options and joins the list for Save.
    ''' </summary>
    Public Sub CreateNewInvoice(ByVal ContactID As Integer, ByVal ToBePrinted As Boolean, Optional ByVal ProjectID As Integer = 0, Optional ByVal InitialStatus As InvoiceStatus = InvoiceStatus.In_Process, Optional ByVal InvoiceAmount As Double = 0, Optional ByVal InvoiceTypeID As InvoiceType = InvoiceType.Summary_Invoice, Optional ByVal LevelOfDetail As InvoiceDetailLevel = InvoiceDetailLevel.Summary_Detail)
        Dim bContacts As New ContactManager(ContactID, ContactManager.ID_Type.ContactID, -1)
        If bContacts.Count = 0 Then
            Throw New Exception(String.Format("ContactID {0} does not reference an actual contact", ContactID))
        End If
        bContacts.Dispose()
        bContacts = Nothing
        Dim newInvoice As New Invoice(ContactID)
        newInvoice.ToBePrinted = ToBePrinted
        newInvoice.ProjectID = ProjectID
        newInvoice.InvoiceStatus = InitialStatus
        newInvoice.Amount = InvoiceAmount
        newInvoice.LevelOfDetail = LevelOfDetail
        ' The old and new type fields both receive the same InvoiceType value.
        newInvoice.InvoiceTypeOld = InvoiceTypeID
        newInvoice.InvoiceTypeNew = InvoiceTypeID
        Me.Add(newInvoice)
    End Sub


    ''' <summary>
    ''' Creates a new invoice object based on the starting values of a TimeCardManager object.
    ''' </summary>
    ''' <param name="ContactID">Integer: The ContactID of the client</param>
    ''' <remarks>
    ''' <example>
    ''' Dim tcManager As New TimeCardManager(3569)
    ''' Dim invManager As New InvoiceManager()
    ''' invManager.CreateNewInvoice(3569, tcManager)
    ''' </example>
    ''' </remarks>
    Public Sub CreateNewInvoice(ByVal ContactID As Integer, tcManager As TimeCardManager)
        Dim NewInvoice As New Invoice(ContactID)
        ' Save will stamp every card in this manager with the invoice's ID and then call its Save.
        ' The caller's TimeCardManager is shared by reference, not copied.
        NewInvoice.InvoiceTimeCards = tcManager
        Me.Add(NewInvoice)
    End Sub


    ''' <param name="billable">Defines if the group of companies will be marked as billable = true or = false</param>
    ''' <param name="InvoiceCount">The maximum number of invoices to create</param>
    ''' <param name="InvoiceDate">The Invoice Date entered into the database</param>
    ''' <param name="InitialStatus">The initial invoice status, starting with InvoiceManager.InvoiceStatus.In_Process</param>
    ''' <returns>Returns the number of invoices written</returns>
    Public Function CreateInvoicesForUnassociatedTimeCards(ByVal billable As Boolean, ByVal InvoiceCount As Integer, ByVal InvoiceDate As Date, ByVal InitialStatus As Integer) As Integer
    End Function


    Public Function CalculateInvoiceAmountByDate(ByVal dtDate As Date, ByVal ContactID As Integer, Optional ByVal InvoiceID As Integer = 0) As Double
    End Function

    Public Function InvoiceAging0to30(ByVal ContactID As Integer) As Double

    End Function

    Public Function InvoiceAging31to60(ByVal ContactID As Integer) As Double

    End Function

    Public Function InvoiceAging61to90(ByVal ContactID As Integer) As Double

    End Function

    Public Function InvoiceAgingOver90(ByVal ContactID As Integer) As Double

    End Function

    Public Function InvoiceAgingTotal(ByVal ContactID As Integer) As Double

    End Function

    Public Function CalculateBeginningBalance(ByVal dtDate As Date, ByVal ContactID As Integer) As Double

    End Function

    Public Function CalculateBeginningBalanceForPeriod(ByVal BeginningPeriod As Date, ByVal ContactID As Integer, ByVal InvoiceID As Integer) As Double

    End Function

    Public Function GetContactTotalInvoices(ByVal ContactID As Integer) As Double

    End Function

    Public Function GetContactBalance(ByVal ContactID As Integer, ByVal dtDate As Date) As Double

    End Function

    Public Function GetContactBalanceExcludingLateFees(ByVal ContactID As Integer, ByVal dtDate As Date) As Double

    End Function


    Public Function GetContactBalanceExcludingLateFees(ByVal ContactID As Integer) As Double

    End Function

    Public Function GetLastInvoiceDate(ByVal ContactID As Integer, ByVal InvoiceID As Integer, ByVal InvoiceDate As Date) As Date

    End Function

    Public Sub BuildAssessLateChargesTable(ByVal AssessDate As Date)

    End Sub

    Public Sub UpdateInvoices()

    End Sub

    Public Function GetProjectAmount(ByVal ProjectID As Integer) As Double
        Return 0

    End Function

    Public Function NewInvoiceFromProject(ByVal ProjectID As Integer) As Integer

        Return 0
    End Function

    Public Function InsertInvoiceMergeFields(ByVal Paragraph As String, ByVal InvoiceDate As Date) As String

        Return Nothing

    End Function

    Public Sub BuildCompaniesToInvoiceTable(ByVal Billable As Boolean, ByVal SplitProjects As Boolean, ByVal AllContacts As Boolean)

    End Sub

    Public Sub DeleteZeroBalanceInvoice(ByVal InvoiceID As Integer)

    End Sub
    Public Function GetLateFeeDate(ByVal AssessDate As Date, ByVal ContactID As Integer) As Date

        Return Nothing
    End Function

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Each invoice is disposed before the list is cleared and the context is released. The
            ' context goes last because the invoices were built from its rows.
            For Each i As Invoice In Me
                i.Dispose()
            Next
            Me.Clear()
            db.Dispose()
        End If
        ' This is set even when cleanup was skipped, so any later call does nothing.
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
