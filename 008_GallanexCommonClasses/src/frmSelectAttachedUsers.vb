''' <summary>
''' Lists the given contacts by full name, clears any selection, then selects the current contact.
''' </summary>
Public Class frmSelectAttachedUsers
    Public Sub New(ByVal cContactList As Act.Framework.Contacts.ContactList, ByVal cCurrentContact As Act.Framework.Contacts.Contact)
        InitializeComponent()
        lbUsers.DataSource = cContactList
        lbUsers.DisplayMember = "TBL_CONTACT.FULLNAME"
        lbUsers.SelectedItems.Clear()
        lbUsers.SelectedItem = cCurrentContact

    End Sub

End Class
