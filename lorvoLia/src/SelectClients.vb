''' <summary>
''' Lets the user build a contact selection: the passed-in ContactManager is bound to the selected
''' list and edited through the Add, Remove and Clear buttons, while a name-sorted list from a
''' ContactNameManager fills the pick list. Each edit refreshes the binding and updates whether
''' Remove is enabled.
''' </summary>
Public Class SelectClients

    Dim SelectedContacts As LinqLayer.ContactManager

    Dim ContactNameList As New LinqLayer.ContactNameManager(True)

    Public Sub New(ByRef list As LinqLayer.ContactManager)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SelectedContacts = list
        ListSource.DataSource = SelectedContacts
        If SelectedContacts.Count = 0 Then
            cmdRemove.Enabled = False
        End If
        ' The sorted list is copied once here, so later changes to ContactNameList do not reach
        ' the pick list.
        ContactSource.DataSource = (From i In ContactNameList Order By i.Name Ascending).ToList()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        If lstContacts.SelectedItem Is Nothing Then
            Exit Sub
        Else
            ' Pick-list items are ContactName entries, so only the ID is passed to the manager to
            ' add the contact.
            Dim Contact As LinqLayer.ContactName = CType(lstContacts.SelectedItem, LinqLayer.ContactName)
            SelectedContacts.AddContact(Contact.ContactID)
            ' Passing False tells the binding that only the items changed, not the schema, so the
            ' list reloads its rows.
            ListSource.ResetBindings(False)
            cmdRemove.Enabled = (SelectedContacts.Count > 0)
        End If
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        If lstSelected.SelectedItem Is Nothing Then
            Exit Sub
        Else
            ' Unlike the pick list, the selected list holds full Contact objects.
            Dim Contact As LinqLayer.Contact = CType(lstSelected.SelectedItem, LinqLayer.Contact)
            SelectedContacts.Remove(Contact)
            ListSource.ResetBindings(False)
            If SelectedContacts.Count = 0 Then
                cmdRemove.Enabled = False
            Else
                cmdRemove.Enabled = True
            End If
        End If
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        SelectedContacts.Clear()
        ListSource.ResetBindings(False)
        cmdRemove.Enabled = False
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
