''' <summary>
''' Integration tests that drive the contact managers against a live database and check results
''' through those managers and through raw SQL via Db.Run. Each test makes its own contacts with
''' NewContact and a Unique name, then reopens a fresh manager by contact ID to read back what an
''' earlier manager saved.
''' </summary>
Public Class ContactTests
    ''' <summary>
    ''' Saves a contact with only a company name and city, and returns the ID assigned on save; the
    ''' fixed city is what the CSV test looks for.
    ''' </summary>
    Private Shared Function NewContact(ByVal name As String) As Integer
        Using cm As New ContactManager(New Object())
            Dim c As Contact = cm.CreateNew()
            c.CompanyName = name
            c.City = "Springfield"
            cm.Save(c)
            Return c.ContactID
        End Using
    End Function

    <Fact>
    Public Sub ANewContactIsSavedWithItsDefaultsAndFoundAgain()
        Dim name As String = Unique("Acme")
        Dim id As Integer = NewContact(name)
        Assert.NotEqual(0, id)
        Using cm As New ContactManager(id, ContactManager.ID_Type.ContactID, -1)
            Dim c As Contact = cm.GetContact(id)
            Assert.Equal(name, c.CompanyName)
            ' NewContact never sets PrintAs or Current, so these check defaults applied on save:
            ' PrintAs copies the company name and Current starts True.
            Assert.Equal(name, c.PrintAs)
            Assert.True(c.Current)
            Assert.True(cm.Contains(id))
            ' The upper-cased name must still give exactly one match, so the company-name search
            ' ignores case.
            Assert.Single(cm.SearchCompanyName(name.ToUpper()))
        End Using
        Using names As New ContactNameManager(True)
            Assert.Contains(names, Function(n) n.Name = name AndAlso n.ContactID = id)
        End Using
    End Sub

    <Fact>
    Public Sub AContactNeedsACompanyName()
        Using cm As New ContactManager(New Object())
            Dim c As Contact = cm.CreateNew()
            ' xUnit's Throws matches the exact type, so Save must throw a plain Exception, and the
            ' message is compared word for word.
            Dim ex = Assert.Throws(Of Exception)(Sub() cm.Save(c))
            Assert.Equal("Company Name must be provided", ex.Message)
        End Using
    End Sub

    <Fact>
    Public Sub AnUpdateIsSavedAndAContactWithoutRelatedRowsIsDeleted()
        Dim id As Integer = NewContact(Unique("Upd"))
        Using cm As New ContactManager(id, ContactManager.ID_Type.ContactID, -1)
            Dim c As Contact = cm.GetContact(id)
            c.AddressLine1 = "1 Elm Street"
            cm.Save(c)
        End Using
        ' Raw SQL proves the change reached the table, not just the manager's object.
        Assert.Equal("1 Elm Street", Db.Run("SELECT fldAddressLine1 FROM tblContacts WHERE fldContactID = @id", "@id", id))
        Using cm As New ContactManager(id, ContactManager.ID_Type.ContactID, -1)
            cm.Delete(cm.GetContact(id))
            ' The manager is enumerable, and Delete also drops the contact from its loaded items.
            Assert.Empty(cm)
        End Using
        Assert.Equal(0, Db.Run("SELECT COUNT(*) FROM tblContacts WHERE fldContactID = @id", "@id", id))
    End Sub

    <Fact>
    Public Sub AlternateContactsAreAddedAndDeleted()
        Dim id As Integer = NewContact(Unique("Alt"))
        Using cm As New ContactManager(id, ContactManager.ID_Type.ContactID, -1)
            Dim c As Contact = cm.GetContact(id)
            Dim alt As AltContact = cm.AddAltContact(c)
            alt.FirstName = "Jane"
            alt.LastName = "Roe"
            cm.Save(c)
        End Using
        Assert.Equal(1, Db.Run("SELECT COUNT(*) FROM tblAltContacts WHERE fldContactID = @id", "@id", id))
        Using cm As New ContactManager(id, ContactManager.ID_Type.ContactID, -1)
            Dim c As Contact = cm.GetContact(id)
            Assert.Equal("Jane", c.AltContacts(0).FirstName)
            ' No Save follows, yet the count below expects the row gone after DeleteAltContact and
            ' disposal.
            cm.DeleteAltContact(c, c.AltContacts(0))
        End Using
        Assert.Equal(0, Db.Run("SELECT COUNT(*) FROM tblAltContacts WHERE fldContactID = @id", "@id", id))
    End Sub

    <Fact>
    Public Sub TheBillingContactIsFollowedAndExportedToCsv()
        Dim payer As Integer = NewContact(Unique("Payer"))
        Dim name As String = Unique("Child")
        Dim id As Integer = NewContact(name)
        Db.Run("UPDATE tblContacts SET fldBillingContactID = @p, fldAssignedEmpID = 1 WHERE fldContactID = @id", "@p", payer, "@id", id)
        ' This changes every row of tblMyCompanyInfo and is not put back afterwards.
        Db.Run("UPDATE tblMyCompanyInfo SET fldCustom1Label = 'Referred By'")
        Using cm As New ContactManager(id, ContactManager.ID_Type.ContactID, -1)
            Dim c As Contact = cm.GetContact(id)
            Assert.Equal(payer, c.BillingContact.ContactID)
            ' AccountMgr is expected under the header Office Manager and Custom1 under the
            ' company's label; the doubled quotes show each value is written in quotes.
            Dim csv As String = cm.ExportToCSV(New ContactManager.ExportFields With {.CompanyName = True, .City = True, .AccountMgr = True, .Custom1 = True})
            Assert.Contains("""Office Manager""", csv)
            Assert.Contains("""Referred By""", csv)
            Assert.Contains("""" & name & """", csv)
            Assert.Contains("""Springfield""", csv)
        End Using
    End Sub

    <Fact>
    Public Sub AContactListsItsRelatedContactsByRelationshipType()
        Dim typeID As Integer
        Using rm As New RelationshipTypeManager()
            Dim r As RelationshipType = rm.AddNew()
            r.RelationDescription = "Spouse"
            rm.Save(r)
            typeID = r.RelationID
        End Using
        Dim id As Integer = NewContact(Unique("Rel"))
        Dim kin As Integer = NewContact(Unique("Kin"))
        Db.Run("INSERT INTO tblRelationships (fldContact1, fldContact2, fldRelationshipTypeID) VALUES (@a, @b, @t)", "@a", id, "@b", kin, "@t", typeID)
        Using cm As New ContactManager(id, ContactManager.ID_Type.ContactID, -1)
            Dim rel As ContactRelationship = cm.GetContact(id).Relationships.Single()
            Assert.Equal(kin, rel.Contact2.ContactID)
            Assert.Equal("Spouse", rel.RelationshipTypeDesc)
        End Using
        Using rm As New RelationshipTypeManager()
            rm.Delete(rm.First(Function(r) r.RelationID = typeID))
        End Using
        ' The deleted type is looked up in valTblBusinessRelationships, where RelationID is stored
        ' as fldBusinessRelationID.
        Assert.Equal(0, Db.Run("SELECT COUNT(*) FROM valTblBusinessRelationships WHERE fldBusinessRelationID = @t", "@t", typeID))
    End Sub

    <Fact>
    Public Sub ContactsAreLoadedByTheirServiceLabels()
        Dim id As Integer = NewContact(Unique("Payroll"))
        Db.Run("UPDATE tblContacts SET fldPayrollLabel = 1 WHERE fldContactID = @id", "@id", id)
        Using cm As New ContactManager(New Object())
            cm.GetFromFilter(Payroll:=True)
            Assert.True(cm.Contains(id))
            ' The Tax-only filter must replace the payroll results rather than add to them.
            cm.GetFromFilter(Tax:=True)
            Assert.False(cm.Contains(id))
        End Using
    End Sub

    <Fact>
    Public Sub ContactNamesAreSearchedByNameAndPhone()
        Dim name As String = Unique("Findme")
        Dim id As Integer = NewContact(name)
        Db.Run("UPDATE tblContacts SET fldMainPhone = '5551234567' WHERE fldContactID = @id", "@id", id)
        Using names As New ContactNameManager(True)
            ' Searching on the second word shows partial-name matching; it needs the name to hold
            ' a space.
            Assert.NotEmpty(names.Search(name.Split(" "c)(1)))
            Dim cn As ContactName = names.First(Function(n) n.ContactID = id)
            ' Parentheses, spaces and hyphens are stripped so any phone display format passes.
            Assert.Contains("5551234567", String.Join(",", names.GetPhoneNumbers(cn)).Replace("(", "").Replace(")", "").Replace(" ", "").Replace("-", ""))
        End Using
        Using cm As New ContactManager(id, ContactManager.ID_Type.ContactID, -1)
            Dim c As Contact = cm.GetContact(id)
            cm.AddAltContact(c).HomePhone = "555-987-6543"
            cm.Save(c)
        End Using
        Using names As New ContactNameManager(True, -1, True)
            ' With the third argument set, an alternate contact's entry carries the contact ID as
            ' its Name and its home phone is searchable.
            Assert.Contains(names.Search("987-6543"), Function(n) n.Name = CStr(id))
            Assert.DoesNotContain(names.Search("Gammon"), Function(n) n.Name = CStr(id))
        End Using
    End Sub
End Class
