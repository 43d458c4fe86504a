''' <summary>
''' Produces a document's final text by filling in template placeholders. GetActualText builds a
''' TemplateFieldList from the contact, project and invoice IDs, passing 0 for the project or
''' invoice when that ID is zero. It then replaces every occurrence of each field key in
''' DocumentText with that field's value, in the order CustomFields yields them. Because the
''' replacements run one after another, a value that contains another key's text can itself be
''' replaced by a later pass.
''' </summary>
Public Class CustomDocumentTemplate
    Property DocumentText As String
        Get
        End Get
        Set(value As String)
        End Set
    End Property
    Property FileName As String
        Get
        End Get
        Set(value As String)
        End Set
    End Property
    Property ProjectID As Integer
        Get
        End Get
        Set(value As Integer)
        End Set
    End Property
    Property ContactID As Integer
        Get
        End Get
        Set(value As Integer)
        End Set
    End Property
    Property InvoiceID As Integer
        Get
        End Get
        Set(value As Integer)
        End Set
    End Property
    Private Function GetActualText() As String
        Dim DocText As String = DocumentText
        Dim TemplateFields As TemplateFieldList
        If ProjectID <> 0 Then
            If InvoiceID <> 0 Then
                TemplateFields = New TemplateFieldList(ContactID, ProjectID, InvoiceID)
            Else
                TemplateFields = New TemplateFieldList(ContactID, ProjectID, 0)
            End If
        Else
            If InvoiceID <> 0 Then
                TemplateFields = New TemplateFieldList(ContactID, 0, InvoiceID)
            Else
                TemplateFields = New TemplateFieldList(ContactID, 0, 0)
            End If
        End If
        For Each field In TemplateFields.CustomFields
            DocText = DocText.Replace(field.Key, field.Value)
        Next
        Return DocText
    End Function
End Class
