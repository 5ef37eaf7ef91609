' LoadContactList, which RefreshContactListCLPLists calls and no folder holds for the navigation bar:
' a saved contact list (.LST) is an XML data set of ContactID rows, as the views' SaveContactList writes it.
Partial Public Class usrNavigationGallanex

    Private Function LoadContactList(ByVal FileName As String, ByVal cSavedContactList As Act.Framework.Contacts.ContactList) As Act.Framework.Contacts.ContactList
        Dim ds As New DataSet
        Dim dt As New DataTable
        dt.Columns.Add("ContactID", GetType(String))
        ds.Tables.Add(dt)
        ds.ReadXml(FileName)
        Dim ids As New List(Of Guid)
        For Each row As DataRow In ds.Tables(0).Rows
            ids.Add(New Guid(row("ContactID").ToString()))
        Next
        Return Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, ids.ToArray())
    End Function
End Class
