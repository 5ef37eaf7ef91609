''' <summary>
''' Lists the given contacts in the list box by their full name, clears any existing selection, and
''' then preselects the current contact.
''' </summary>
Public Class frmSelectAttachedUsers

    Public Sub New(ByVal cContactList As Act.Framework.Contacts.ContactList, ByVal cCurrentContact As Act.Framework.Contacts.Contact)
        InitializeComponent()

        Me.lbUsers.DataSource = cContactList
        Me.lbUsers.DisplayMember = "TBL_CONTACT.FULLNAME"
        Me.lbUsers.SelectedItems.Clear()
        Me.lbUsers.SelectedItem = cCurrentContact
    End Sub

End Class
