' Pairs each invoice detail level with a display label and builds a list of the four levels,
' ordered from no detail to full detail, for binding or selection.
Imports System.ComponentModel
Public Class InvoiceDetail
    Private _Description As String
    Private _Value As InvoiceManager.InvoiceDetailLevel

    Public Sub New(ByVal Detail As InvoiceManager.InvoiceDetailLevel)
        _Value = Detail
        ' A level that matches none of these cases leaves Description as Nothing.
        Select Case Detail
            Case InvoiceManager.InvoiceDetailLevel.No_Detail
                _Description = "No Detail"

            Case InvoiceManager.InvoiceDetailLevel.Summary_Detail
                _Description = "Summary Detail"

            Case InvoiceManager.InvoiceDetailLevel.Partial_Detail
                _Description = "Partial Detail"

            Case InvoiceManager.InvoiceDetailLevel.Full_Detail
                _Description = "Full Detail"

        End Select
    End Sub

    Public ReadOnly Property Description() As String
        Get
            Return _Description
        End Get

    End Property

    ''' <summary>
    ''' Returns the level passed to the constructor, so a selected item maps back to the level it
    ''' displays.
    ''' </summary>
    Public ReadOnly Property Value() As InvoiceManager.InvoiceDetailLevel
        Get
            Return _Value
        End Get

    End Property

End Class

Public Class InvoiceDetailManager
    Inherits List(Of InvoiceDetail)

    ''' <summary>
    ''' The order of the Add calls sets the order in which the levels appear in the list.
    ''' </summary>
    Public Sub New()

        Dim detail As New InvoiceDetail(InvoiceManager.InvoiceDetailLevel.No_Detail)
        Add(detail)

        detail = New InvoiceDetail(InvoiceManager.InvoiceDetailLevel.Summary_Detail)
        Add(detail)

        detail = New InvoiceDetail(InvoiceManager.InvoiceDetailLevel.Partial_Detail)
        Add(detail)

        detail = New InvoiceDetail(InvoiceManager.InvoiceDetailLevel.Full_Detail)
        Add(detail)

    End Sub

End Class
