Public Class ContactTests
    <Fact>
    Public Sub ANewContactIsSavedAndFoundAgain()
        Dim name As String = "Acme " & Guid.NewGuid().ToString("N")
        Using cm As New ContactManager(New Object())
            Dim c As Contact = cm.CreateNew()
            c.CompanyName = name
            cm.Save(c)
            Assert.NotEqual(0, c.ContactID)
        End Using
        Using names As New ContactNameManager(False)
            Assert.Contains(names, Function(n) n.Name = name)
        End Using
    End Sub
End Class
