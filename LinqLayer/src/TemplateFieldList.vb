''' <summary>
''' Holds a list of TemplateField values, each built from an item ID and a Fields member. The list
''' constructor creates an empty list, and its ID arguments are not read. Only the CompanyName case
''' fills a value: it reads the company name of the contact whose ID matches.
''' </summary>
Public Class TemplateFieldList
    Dim _List As List(Of TemplateField)
    Public ReadOnly Property CustomFields() As List(Of TemplateField)
        Get
            Return _List
        End Get
    End Property

#Region "Subs and Functions"
    Sub New(ByVal ContactID As Integer, Optional ByVal ProjectID As Integer = 0, Optional ByVal InvoiceID As Integer = 0)
        _List = New List(Of TemplateField)
    End Sub

#End Region

    Public Class TemplateField
        Dim _value As String
        Dim _key As String
        ''' <summary>
        ''' For any other Fields member, or when no contact matches, Value stays Nothing.
        ''' </summary>
        Public Sub New(ByVal ItemID As Integer, ByVal fieldEnum As Fields)
            Select Case fieldEnum
                Case Fields.CompanyName
                    Using db As New OfficeToolsDataContext(GetSQLConnectionString)
                        ' Only the first matching name is kept, and the context is disposed when
                        ' the Using block ends.
                        For Each x In (From c In db.tblContacts Where c.fldContactID = ItemID Select c.fldCompanyName)
                            _value = x
                            Exit For
                        Next

                    End Using
                Case Fields.InvoiceDate


                Case Fields.ProjectDesc


                Case Fields.ProjectDueDate

            End Select


        End Sub

        Public ReadOnly Property Value() As String
            Get
                Return _value
            End Get
        End Property

        Public ReadOnly Property Key() As String
            Get

            End Get
        End Property
    End Class

    Public Enum Fields
        CompanyName
        ProjectDesc
        InvoiceDate
        ProjectDueDate
    End Enum
End Class
