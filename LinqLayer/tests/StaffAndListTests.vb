Imports System.Drawing
Imports System.IO

Public Class StaffAndListTests
    <Fact>
    Public Sub StaffAreSavedAndGetASignatureImageFile()
        ' Edits employee 1 in place; the new signature text stays saved after the test, as the
        ' direct read at the end confirms.
        Using em As New EmployeeManager(1)
            Dim emp As Employee = em.GetEmployee(1)
            emp.SignatureText = "Managing Partner"
            em.Save(emp)
            Using signature As Image = emp.CreateEmployeeSignature()
                Assert.True(signature.Width > 1)
            End Using
            ' Assigning a bitmap is expected to write a PNG named after FullName into the Images
            ' folder under the base directory, which is checked right after.
            emp.FormLetterSignature = New Bitmap(40, 20)
            Assert.True(File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Images", emp.FullName & ".png")))
        End Using
        Assert.Equal("Managing Partner", Db.Run("SELECT fldSignatureText FROM tblEmployees WHERE fldEmployeeID = 1"))
    End Sub

    <Fact>
    Public Sub AnEmployeesEmptyColumnsReadAsEmptyTextAndTheEarliestDate()
        ' Only the first name is given, so the other columns hold whatever the table fills in; the
        ' test expects Title as empty text and the hire date as Date.MinValue.
        Dim id As Integer = CInt(Db.Run("INSERT INTO tblEmployees (fldFirstName) VALUES (@n); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@n", Unique("Temp")))
        Using em As New EmployeeManager(id)
            Dim emp As Employee = em.GetEmployee(id)
            Assert.Equal("", emp.Title)
            Assert.Equal(Date.MinValue, emp.EmployeeHireDate)
        End Using
    End Sub

    <Fact>
    Public Sub TheUserIsAmongTheCurrentStaff()
        Using em As New EmployeeManager(True)
            Assert.Contains(em, Function(e) e.EmployeeID = 1)
        End Using
    End Sub

    <Fact>
    Public Sub ALetterLongerThan255CharactersIsKeptWhole()
        ' The 7-character RTF header, 400 x's and the closing brace make 408 characters, well past
        ' 255.
        Dim body As String = "{\rtf1 " & New String("x"c, 400) & "}"
        Dim id As Integer
        Using fm As New FormLetterManager(FormLetter.Form_Letter_Type.Client_Services)
            Dim l As FormLetter = fm.AddNew()
            l.Title = Unique("Long")
            l.Body = body
            l.Signature = body
            fm.Save(l)
            id = l.FormLetterID
        End Using
        Using fm As New FormLetterManager(FormLetter.Form_Letter_Type.Client_Services)
            ' The letter is looked up by ID because the title is random; both Body and Signature
            ' must come back at full length before it is deleted.
            Dim l As FormLetter = fm.First(Function(x) x.FormLetterID = id)
            Assert.Equal(body, l.Body)
            Assert.Equal(body, l.Signature)
            fm.Delete(l)
        End Using
    End Sub

    <Fact>
    Public Sub AWorkCodeInUseCannotBeDeletedAndAFreeOneIs()
        Dim used, free As Integer
        Using wm As New WorkCodeManager()
            Dim a As WorkCode = wm.AddNew()
            a.Description = Unique("Audit")
            a.Current = True
            Dim b As WorkCode = wm.AddNew()
            b.Description = Unique("Spare")
            b.Current = True
            ' One parameterless Save writes both new codes and fills in their IDs, which are read
            ' just after.
            wm.Save()
            used = a.WorkCodeID
            free = b.WorkCodeID
        End Using
        ' A time card referencing the first code is what puts it in use; the second code stays
        ' unreferenced.
        Db.Run("INSERT INTO tblTimeCard (fldTimeCardContactID, fldTimeCardWorkCodeID) VALUES (900005, @w)", "@w", used)
        Using wm As New WorkCodeManager()
            Assert.False(wm.First(Function(w) w.WorkCodeID = used).CanBeDeleted)
            Dim spare As WorkCode = wm.First(Function(w) w.WorkCodeID = free)
            Assert.True(spare.CanBeDeleted)
            ' Deleting the free code is confirmed below by counting its row directly.
            wm.Delete(spare)
        End Using
        Assert.Equal(0, Db.Run("SELECT COUNT(*) FROM valTblWorkCodes WHERE fldWorkCodeID = @w", "@w", free))
    End Sub

    <Fact>
    Public Sub NotesAreSavedForTheirContact()
        Dim contactID As Integer = CInt(Db.Run("INSERT INTO tblContacts (fldCompanyName) VALUES (@n); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@n", Unique("Noted")))
        Using nm As New NoteManager(contactID)
            Dim n As Note = nm.AddNew()
            n.ContactID = contactID
            n.Subject = "Called about extension"
            n.NoteDate = Date.Today
            nm.Save(n)
        End Using
        ' A fresh manager must load exactly this one note for the new contact.
        Using nm As New NoteManager(contactID)
            Assert.Equal("Called about extension", nm.Single().Subject)
        End Using
    End Sub

    <Fact>
    Public Sub ANewDocumentIsMovedIntoTheClientsFolderAndRecorded()
        ' A unique temp root keeps runs apart; it becomes the company's document folder and is not
        ' reset afterwards.
        Dim root As String = Path.Combine(Path.GetTempPath(), "dms" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root)
        Db.Run("UPDATE tblMyCompanyInfo SET fldDocumentManageFoldersPath = @r", "@r", root)
        Dim name As String = Unique("Client")
        Dim contactID As Integer = CInt(Db.Run("INSERT INTO tblContacts (fldCompanyName) VALUES (@n); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@n", name))
        Dim source As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        File.WriteAllText(source, "engagement letter")
        Using dm As New NewDocumentManager()
            Dim d As Document = dm.AddNew()
            d.ContactID = contactID
            d.FileName = "letter.txt"
            d.FileExtension = ".txt"
            ' DocumentPath names the source file to move, while FileName is the name it gets in
            ' the client's folder.
            d.DocumentPath = source
            dm.SaveToDocManagement(d)
        End Using
        ' The file must land in a folder named after the contact's company name under the root, be
        ' gone from its source, and be recorded once for the contact.
        Dim moved As String = Path.Combine(root, name, "letter.txt")
        Assert.True(File.Exists(moved))
        Assert.False(File.Exists(source))
        Assert.Equal(1, Db.Run("SELECT COUNT(*) FROM tblDocuments WHERE fldDocumentCompanyID = @c", "@c", contactID))
    End Sub
End Class
