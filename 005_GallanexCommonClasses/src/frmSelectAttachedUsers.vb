' Binds a contact list to a list box and preselects the given current contact.
Imports System

Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.SQL

Imports Janus.Data

Public Class frmSelectAttachedUsers
    Inherits Classes.CustomControls.FormGallanex

    Public Sub New(ByVal cContactList As Contacts.ContactList, ByVal cCurrentContact As Contacts.Contact)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        lbUsers.DataSource = cContactList
        lbUsers.DisplayMember = "TBL_CONTACT.FULLNAME"
        ' Clearing first ensures that only cCurrentContact is left selected after the data
        ' binding.
        lbUsers.SelectedItems.Clear()
        lbUsers.SelectedItem = cCurrentContact

    End Sub

End Class
