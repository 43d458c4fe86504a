''' <summary>
''' Saves, reads back and deletes entries through the lookup-list, availability and mapping
''' managers. Each section saves through one manager, disposes it and opens a fresh one, so lookups
''' hit the table; entries are picked by unique text, and deletes are confirmed by a direct count.
''' Availability for a random entity is saved as staff and as client, then loaded by type, entity
''' and day, by entity and the next day (nothing), and by entity alone, expected to return only the
''' staff entry. Setting a contact's EntryID twice must leave one mapping row for employee 1 with
''' the later value.
''' </summary>
Public Class LookupListTests
    <Fact>
    Public Sub LookupListsAddSaveAndDeleteTheirEntries()
        Dim gl As String = "G" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Using m As New GLAccountManager()
            Dim a As GLAccount = m.AddNew()
            a.GLDescription = gl
            a.Current = True
            m.Save(a)
        End Using
        Using m As New GLAccountManager(True)
            Dim a As GLAccount = m.Single(Function(x) x.GLDescription = gl)
            m.Delete(a)
        End Using
        Assert.Equal(0, Db.Run("SELECT COUNT(*) FROM valTblGLAccounts WHERE fldGLDescription = @d", "@d", gl))

        Dim cat As String = Unique("Tax Returns")
        Using m As New DocCategoryManager()
            Dim c As DocCategory = m.AddNew()
            c.Description = cat
            c.Current = True
            m.Save(c)
        End Using
        Using m As New DocCategoryManager()
            Assert.Contains(m, Function(c) c.Description = cat)
        End Using

        Dim loc As String = Unique("Front Office")
        Using m As New EventLocationManager()
            Dim l As EventLocation = m.AddNew()
            l.LocationDesc = loc
            m.Save(l)
        End Using
        Using m As New EventLocationManager()
            Dim l As EventLocation = m.Single(Function(x) x.LocationDesc = loc)
            m.Delete(l)
        End Using
        Assert.Equal(0, Db.Run("SELECT COUNT(*) FROM valTblLocations WHERE fldLocationDesc = @d", "@d", loc))

        Dim country As String = Unique("Freedonia")
        Using m As New CountryManager()
            m.AddNew().Name = country
            m.Save()
        End Using
        Using m As New CountryManager()
            m.Delete(m.Single(Function(c) c.Name = country))
        End Using
        Assert.Equal(0, Db.Run("SELECT COUNT(*) FROM valTblCountries WHERE fldCountryName = @d", "@d", country))
    End Sub

    <Fact>
    Public Sub AvailabilityIsSavedAndLoadedByEntityAndDay()
        Dim entityID As Integer = New Random().Next(100000, 1000000)
        Using am As New AvailabilityManager()
            For Each type In {AvailabilityManager.enEntityType.Staff, AvailabilityManager.enEntityType.Client}
                Dim a As Availability = am.AddNew()
                a.EntityTypeID = type
                a.EntityID = entityID
                a.AvailablilityBegin = New Date(2026, 5, 4, 9, 30, 0)
                a.Available = True
                a.HasChanged = True
            Next
            am.Save()
        End Using
        Using am As New AvailabilityManager(AvailabilityManager.enEntityType.Staff, entityID, New Date(2026, 5, 4))
            Assert.Single(am)
        End Using
        Using am As New AvailabilityManager(entityID, New Date(2026, 5, 5))
            Assert.Empty(am)
        End Using
        Using am As New AvailabilityManager(entityID)
            Assert.Equal(AvailabilityManager.enEntityType.Staff, CType(am.Single().EntityTypeID, AvailabilityManager.enEntityType))
        End Using
    End Sub

    <Fact>
    Public Sub AContactsOutlookEntryIdIsMappedForTheEmployee()
        Dim contactID As Integer = CInt(Db.Run("INSERT INTO tblContacts (fldCompanyName) VALUES (@n); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@n", Unique("Synced")))
        Using cm As New ContactManager(contactID, ContactManager.ID_Type.ContactID, -1)
            Dim c As Contact = cm.GetContact(contactID)
            c.EntryID = "00000000ABCDEF"
            Assert.Equal("00000000ABCDEF", c.EntryID)
            c.EntryID = "00000000FEDCBA"
        End Using
        Assert.Equal(1, Db.Run("SELECT COUNT(*) FROM OLMappings WHERE ItemID = @c AND ItemType = 1 AND EmployeeID = 1", "@c", contactID))
        Using om As New OLMappingManager()
            Assert.Contains(om, Function(m) m.ItemID = contactID AndAlso m.EntryID = "00000000FEDCBA")
        End Using
    End Sub
End Class
