''' <summary>
''' InvoiceType pairs one InvoiceManager.InvoiceType value with a display description, holding the
''' value as an Integer and casting it back when read. InvoiceTypeManager is a list that fills
''' itself with one InvoiceType for each of the eight kinds named in the Select, in a fixed order,
''' so callers get a ready-made set of value and description pairs without building it.
''' </summary>
Public Class InvoiceType
    Private _Description As String
    Private _Value As Integer
    Sub New(ByVal InvType As InvoiceManager.InvoiceType)
        ' The enum is kept as its Integer so that Value can cast it back unchanged, including
        ' values that the Select does not list.
        _Value = CInt(InvType)
        Select Case InvType
            Case LinqLayer.InvoiceManager.InvoiceType.Summary_Invoice
                _Description = "Summary Invoice"
            Case LinqLayer.InvoiceManager.InvoiceType.Department_Invoice
                _Description = "Department Invoice"
            Case LinqLayer.InvoiceManager.InvoiceType.Group_Invoice
                _Description = "Group Invoice"
            Case LinqLayer.InvoiceManager.InvoiceType.Project_Invoice
                _Description = "Project Invoice"
            Case LinqLayer.InvoiceManager.InvoiceType.WorkCode_Invoice
                _Description = "Work Code Invoice"
            Case LinqLayer.InvoiceManager.InvoiceType.Staff_Invoice
                _Description = "Staff Invoice"
            Case LinqLayer.InvoiceManager.InvoiceType.Date_Invoice
                _Description = "Date Invoice"
            Case LinqLayer.InvoiceManager.InvoiceType.Legal_Invoice
                _Description = "Legal Invoice"
            ' Unlisted values still get a description: an unmatched number such as 99 shows
            ' "Summary Invoice", while Value still returns 99.
            Case Else
                _Description = "Summary Invoice"
        End Select
    End Sub
    ReadOnly Property Description() As String
        Get
            Return _Description
        End Get
    End Property
    ReadOnly Property Value() As InvoiceManager.InvoiceType
        Get
            ' Converts the stored Integer back to the enum, so Value always matches the argument
            ' given to the constructor.
            Return CType(_Value, InvoiceManager.InvoiceType)
        End Get
    End Property
End Class
Public Class InvoiceTypeManager
    Inherits System.Collections.Generic.List(Of LinqLayer.InvoiceType)

    Sub New()
        MyBase.New()
        ' The order of these Add calls sets the list order, with Summary first and Legal last.
        Dim item As New InvoiceType(InvoiceManager.InvoiceType.Summary_Invoice)
        Me.Add(item)
        item = New InvoiceType(InvoiceManager.InvoiceType.Department_Invoice)
        Me.Add(item)
        item = New InvoiceType(InvoiceManager.InvoiceType.Group_Invoice)
        Me.Add(item)
        item = New InvoiceType(InvoiceManager.InvoiceType.Project_Invoice)
        Me.Add(item)
        item = New InvoiceType(InvoiceManager.InvoiceType.WorkCode_Invoice)
        Me.Add(item)
        item = New InvoiceType(InvoiceManager.InvoiceType.Staff_Invoice)
        Me.Add(item)
        item = New InvoiceType(InvoiceManager.InvoiceType.Date_Invoice)
        Me.Add(item)
        item = New InvoiceType(InvoiceManager.InvoiceType.Legal_Invoice)
        Me.Add(item)

    End Sub

End Class
