' Holds a list of TimeCard wrappers over tblTimeCard rows, loaded by constructors that filter by
' employee, by employee and day, by contact and invoiced state, by invoiced state alone, or by
' invoice. Every constructor opens the manager's own OfficeToolsDataContext, and cards loaded
' through it get MyManager set to this manager. Save, Delete and AddTimeCard work through that
' same context, so inserts and change tracking apply to the rows it loaded. Dispose disposes each
' card, clears the list and then disposes the context, so it must be the last call.
Imports System.Data.Linq
Imports System.Data.Linq.SqlClient
Imports System.Linq
Imports System.Linq.Expressions

Public Class TimeCardManager
    Inherits List(Of LinqLayer.TimeCard)
    Implements System.IDisposable

    Public Enum TimeCardBillingCode
        enBillable = 1
        enNonBillable = 2
        ebWriteOff = 3
        enUnassigned = 4
        enFlatRate = 5
        enProject = 6
    End Enum

    ''' <summary>
    ''' Created in each constructor and disposed in Dispose; every database read and write in this
    ''' class goes through it.
    ''' </summary>
    Dim db As OfficeToolsDataContext
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' Chooses the invoiced filter in the billable-only constructors.
    ''' </summary>
    Public Enum InvoicedType
        Not_Invoiced = 0
        Invoiced = 1
        Dont_Care = 2
    End Enum

    Sub New()
        db = New OfficeToolsDataContext(Utility.GetSQLConnectionString)
    End Sub

    Sub New(ByVal EmployeeID As Integer)
        db = New OfficeToolsDataContext(Utility.GetSQLConnectionString)
        For Each tc As tblTimeCard In (From x In db.tblTimeCards Where x.fldTimeCardEmployeeID = EmployeeID)
            Dim obj As New LinqLayer.TimeCard(tc)
            obj.MyManager = Me
            Me.Add(obj)
        Next
    End Sub

    Sub New(ByVal EmployeeID As Integer, ByVal dtDate As Date)
        db = New OfficeToolsDataContext(Utility.GetSQLConnectionString)
        ' Compares only the date part on both sides, so a card stamped in the afternoon still
        ' matches a dtDate of the same day at midnight.
        For Each tc As tblTimeCard In (From x In db.tblTimeCards Where x.fldTimeCardEmployeeID = EmployeeID And x.fldTimeCardDate.Value.Date = dtDate.Date)
            Dim obj As New LinqLayer.TimeCard(tc)
            obj.MyManager = Me
            Me.Add(obj)
        Next
    End Sub

    ''' <summary>
    ''' Loads only billable cards for the contact, and Invoiced narrows them to invoiced, not
    ''' invoiced, or both.
    ''' </summary>
    Sub New(ByVal ContactID As Integer, ByVal Invoiced As InvoicedType)
        db = New OfficeToolsDataContext(Utility.GetSQLConnectionString)
        Dim TimeCards As IQueryable(Of tblTimeCard)
        Select Case Invoiced
            Case InvoicedType.Dont_Care
                TimeCards = From x In db.tblTimeCards Where x.fldTimeCardContactID = ContactID And x.fldTimeCardBillable = True
            Case InvoicedType.Invoiced
                TimeCards = From x In db.tblTimeCards Where x.fldTimeCardInvoiced = True And x.fldTimeCardContactID = ContactID And x.fldTimeCardBillable = True
            Case InvoicedType.Not_Invoiced
                TimeCards = From x In db.tblTimeCards Where x.fldTimeCardInvoiced = False And x.fldTimeCardContactID = ContactID And x.fldTimeCardBillable = True
            ' Same as Dont_Care, so an out-of-range value such as 5 applies no invoiced condition.
            Case Else
                TimeCards = From x In db.tblTimeCards Where x.fldTimeCardContactID = ContactID And x.fldTimeCardBillable = True
        End Select

        ' The query is built lazily and only runs against the database when this loop enumerates
        ' it.
        For Each tc As tblTimeCard In TimeCards
            Dim obj As New LinqLayer.TimeCard(tc)
            obj.MyManager = Me
            Me.Add(obj)
        Next
    End Sub

    ''' <summary>
    ''' Applies the same billable and invoiced filters as the contact constructor, across all
    ''' contacts.
    ''' </summary>
    Sub New(ByVal Invoiced As InvoicedType)
        db = New OfficeToolsDataContext(Utility.GetSQLConnectionString)
        Dim TimeCards As IQueryable(Of tblTimeCard)
        Select Case Invoiced
            Case InvoicedType.Dont_Care
                TimeCards = From x In db.tblTimeCards Where x.fldTimeCardBillable = True
            Case InvoicedType.Invoiced
                TimeCards = From x In db.tblTimeCards Where x.fldTimeCardInvoiced = True And x.fldTimeCardBillable = True
            Case InvoicedType.Not_Invoiced
                TimeCards = From x In db.tblTimeCards Where x.fldTimeCardInvoiced = False And x.fldTimeCardBillable = True
            Case Else
                TimeCards = From x In db.tblTimeCards Where x.fldTimeCardBillable = True
        End Select

        For Each tc As tblTimeCard In TimeCards
            Dim obj As New LinqLayer.TimeCard(tc)
            obj.MyManager = Me
            Me.Add(obj)
        Next
    End Sub

    Sub New(ByVal Invoice As Invoice)
        db = New OfficeToolsDataContext(Utility.GetSQLConnectionString)
        ' An invoice with ID 0 gives an empty list with a live context, so AddNew and Save still
        ' work on it.
        If Invoice.InvoiceID = 0 Then Exit Sub
        Dim TimeCards = (From x In db.tblTimeCards Where x.fldTimeCardInvoiceID = Invoice.InvoiceID)
        For Each tc As tblTimeCard In TimeCards
            Dim obj As New LinqLayer.TimeCard(tc)
            obj.MyManager = Me
            Me.Add(obj)
        Next
    End Sub

    ''' <summary>
    ''' The card is not written until Save sees its TimeCardID of 0 and calls InsertOnSubmit.
    ''' </summary>
    Public Function AddNew() As TimeCard
        Dim tc As New TimeCard
        Add(tc)
        Return tc
    End Function

    Sub AddTimeCard(ByVal TimeCardID As Integer)
        ' An ID already in the list ends the call, so the same row is never wrapped twice; an
        ' unknown ID adds nothing.
        For Each tcard As TimeCard In Me
            If tcard.TimeCardID = TimeCardID Then
                Exit Sub
            End If
        Next
        For Each tc As tblTimeCard In (From x In db.tblTimeCards Where x.fldTimeCardID = TimeCardID)
            Dim obj As New LinqLayer.TimeCard(tc)
            Me.Add(obj)
        Next
    End Sub

    Sub Save()
        For Each tc As LinqLayer.TimeCard In Me
            ' Cards with a contact or work code of 0 are passed over, neither inserted nor
            ' submitted.
            If tc.ContactID <> 0 And tc.WorkCodeID <> 0 Then
                If tc.TimeCardID = 0 Then
                    db.tblTimeCards.InsertOnSubmit(tc.TimeCardTable)
                End If
                ' PayPeriod is recomputed on every save; if the lookup throws, the card keeps its
                ' previous value.
                Try
                    tc.PayPeriod = Utility.GetPayPeriod(tc.TimeCardDate, tc.EmployeeID)
                Catch ex As Exception
                End Try
                ' Submits once per valid card, and each call also writes any other pending changes
                ' tracked by the context.
                db.SubmitChanges()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Follows the same rules as Save for a single card.
    ''' </summary>
    Sub Save(ByVal tc As TimeCard)
        If tc.ContactID <> 0 And tc.WorkCodeID <> 0 Then
            If tc.TimeCardID = 0 Then
                db.tblTimeCards.InsertOnSubmit(tc.TimeCardTable)
            End If
            Try
                tc.PayPeriod = Utility.GetPayPeriod(tc.TimeCardDate, tc.EmployeeID)
            Catch ex As Exception
            End Try
            db.SubmitChanges()
        End If
    End Sub

    Sub Delete(ByVal tc As TimeCard)
        ' A card with ID 0 is only removed from the list; a saved card is deleted in the database
        ' first, and if SubmitChanges throws it stays in the list.
        If tc.TimeCardID <> 0 Then
            db.tblTimeCards.DeleteOnSubmit(tc.TimeCardTable)
            db.SubmitChanges()
        End If
        Remove(tc)
    End Sub

    Public Function CheckForTimeCardsWithBillableInvoiceCode() As Boolean
    End Function

    Public Function CheckForTimeCardsWithUnassignedInvoiceCode() As Boolean
    End Function

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Guarded so a repeated Dispose does not dispose the cards or the context a second time.
        If Me.disposedValue = False Then
            For Each tc As LinqLayer.TimeCard In Me
                tc.Dispose()
            Next

            Me.Clear()
            Me.db.Dispose()
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
