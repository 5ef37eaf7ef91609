' Runs a lookup for contacts whose category equals Prospect and presents the result in one of
' three ways chosen by LookupMethod.
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Lookups
Imports Act.Framework.Opportunities
Public Class Lookup
    Public Shared Function ContactLookup(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal LookupMethod As Integer) As Boolean

        Dim criCategoryColumn As CriteriaColumn

        criCategoryColumn = HostFramework.Lookups.GetCriteriaColumn("TBL_CONTACT", "CATEGORY", True)

        ' A single criterion, so LogicalOperator.None joins it to nothing.
        Dim criCriteria As Criteria() = New Criteria() _
            {New Criteria(LogicalOperator.None, 0, 0, _
               criCategoryColumn, _
               OperatorEnum.Equals, "Prospect")}

        ' Method 1 sets the current list directly and opens the list view only for more than one
        ' match; 2 hands the criteria to the UI lookup manager; any other value, such as 0,
        ' replaces the current lookup through the UI.
        If LookupMethod = 1 Then
            Dim ctcLookup As ContactLookup = HostFramework.Lookups.LookupContactsReplace(criCriteria, True, True)
            Dim Contacts As Contacts.ContactList = ctcLookup.GetContacts(Nothing)
            HostApplication.ApplicationState.SetCurrentContactList(ctcLookup.GetContacts(Nothing), New UILookupManager.SimpleContactQuery(Nothing, UILookupManager.SimpleContactQuery.ContactQueryType.NonQuery), False)
            If HostApplication.ApplicationState.CurrentContactList.Count > 1 Then
                HostApplication.UIContactManager.ShowListView()
            End If
        ElseIf LookupMethod = 2 Then
            HostApplication.UILookupManager.LookupContact(criCriteria)
        Else
            ''replaces the current lookup
            Dim ctcLookup As ContactLookup = HostFramework.Lookups.LookupContactsReplace(criCriteria, True, True)
            HostApplication.UILookupManager.LookupContacts(ctcLookup, False)
        End If
        ' Returns True on every path; failures propagate as exceptions.
        Return True
    End Function ''ContactLookup
End Class ''Lookup
