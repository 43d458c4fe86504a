''' <summary>
''' Turns one stored relationship row into the two contacts it links, seen from a given main
''' contact, along with the relationship type. The constructor keeps the caller's contact as
''' Contact1 and loads the other side as Contact2 through GetContactByID, which opens a second data
''' context while the constructor's context is still open.
''' </summary>
Public Class ContactRelationship
    Private _Contact1 As Contact
    Public Property Contact1() As Contact
        Get
            Return _Contact1
        End Get
        Set(ByVal value As Contact)
            _Contact1 = value
        End Set
    End Property
    Private _Contact2 As Contact
    Public Property Contact2() As Contact
        Get
            Return _Contact2
        End Get
        Set(ByVal value As Contact)
            _Contact2 = value
        End Set
    End Property
    Public ReadOnly Property Contact2Name() As String
        Get
            Return Contact2.CompanyName
        End Get
    End Property

    Private _RelationType As RelationshipType

    Public ReadOnly Property RelationshipType() As RelationshipType
        Get
            Return _RelationType
        End Get
    End Property
    Public ReadOnly Property RelationshipTypeDesc() As String
        Get
            Return Me.RelationshipType.RelationDescription
        End Get
    End Property
    ''' <summary>
    ''' With no row for RelationID the loop body never runs, so Contact1, Contact2 and the
    ''' relationship type all stay Nothing.
    ''' </summary>
    Public Sub New(ByVal RelationID As Integer, ByVal MainContact As Contact)
        Using db As New OfficeToolsDataContext(GetSQLConnectionString)
            Dim q = From x In db.tblRelationships Where x.fldRelationshipID = RelationID
            For Each t In q
                Me.Contact1 = MainContact
                ' Rows store the pair in either order, so whichever side is not the main contact
                ' becomes Contact2: with fldContact1=5, fldContact2=9 and main ID 9, Contact2 is
                ' contact 5, while main ID 5 gives contact 9.
                If t.fldContact1 = MainContact.ContactID Then
                    Me.Contact2 = GetContactByID(t.fldContact2)
                Else
                    Me.Contact2 = GetContactByID(t.fldContact1)
                End If
                _RelationType = New RelationshipType(t.fldRelationshipTypeID)
            Next
        End Using
    End Sub
    Private Function GetContactByID(ByVal ContactID As Integer) As Contact
        Dim Contact As Contact
        Using db As New OfficeToolsDataContext(GetSQLConnectionString)
            Dim q = From x In db.tblContacts Where x.fldContactID = ContactID
            For Each c In q
                Contact = New Contact(c)
                Exit For
            Next
        End Using
        ' Nothing when no contact row has this ID.
        Return Contact
    End Function
End Class
