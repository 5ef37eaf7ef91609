''' <summary>
''' Written from its callers (frmGoTo, PBX's ToastFormYellow): no folder holds it.
''' </summary>
Partial Public Class Contacts

    ''' <summary>
    ''' Makes the contacts the main window's current contact lookup (the first of them the current
    ''' contact); without a query it is a lookup of those contacts.
    ''' </summary>
    Public Shared Sub SetCurrentContactList(ByVal HostApplication As Act.UI.ActApplication,
                                            ByVal ContactList As Act.Framework.Contacts.ContactList,
                                            Optional ByVal Query As Object = Nothing)
        If Query Is Nothing Then
            Query = New Act.UI.UILookupManager.SimpleContactQuery(Nothing, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.Defined)
        End If
        HostApplication.ApplicationState.SetCurrentContactList(ContactList, Query, False)
    End Sub

End Class
