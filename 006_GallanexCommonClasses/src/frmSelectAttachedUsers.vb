Imports Act.Framework.Contacts

Public Class frmSelectAttachedUsers

    Public Sub New(ByVal cContactList As ContactList, ByVal cCurrentContact As Contact)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lbUsers.DataSource = cContactList
        lbUsers.DisplayMember = "TBL_CONTACT.FULLNAME"
        lbUsers.SelectedItems.Clear()

        ' The selection only changes if cCurrentContact matches an item of cContactList.
        lbUsers.SelectedItem = cCurrentContact

    End Sub
End Class
