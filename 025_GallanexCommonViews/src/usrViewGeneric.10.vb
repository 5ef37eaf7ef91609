' Builds SQL WHERE fragments for the generic entity view from two sources: the host ACT
' application's current lookup state and the view's filter panels. It also resolves where the
' view's grid layout files live. GetWhereStringFromUI is the per-table entry point: it asks the
' matching query builder for a contact, company, group or opportunity fragment, asks
' GetWhereStringfromFilterPanels for the panel fragment, and joins the non-empty parts with AND.
' The query builders read shared class state: HostApplicationType,
' HostApplication.ApplicationState and EntitySQLMode. The layout members pick a file name through
' Preferences by view mode and tab mode. CurrentLayoutFileExists makes sure a layout file is on
' disk before it is used.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports System.Windows.Forms
Imports system.ComponentModel

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes.PublicFunctions
Imports Gallanex.Common.Classes.ACTData

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Attributes"

    '// this is the application type [ShellApp/basic] and the application handle to get the actAppliction from

    '// need to know waht contact list to use

#End Region

#Region "Where Strings from the ACT Environment "

    ''' <summary>
    ''' Turns the host's current contact query into a WHERE fragment, choosing the fragment's shape
    ''' by the runtime type of CurrentContactQuery. An empty result means no contact restriction. A
    ''' basic host gives empty, and so does a host type not listed in the Select. An exception also
    ''' gives empty after it is logged.
    ''' </summary>
    Private Function GetWhereStringfromACTContactQuery() As String

        Try

            Select Case HostApplicationType
                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.BasicApp
                    Return String.Empty

                Case GallanexEnumorators.HostApplicationType.ShellApp

                    Dim ContactQueryString As String = String.Empty

                    ' Simple queries add an explicit ID list only for the favourite, group and
                    ' selection types; every other simple query type adds nothing.
                    If TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Act.UI.UILookupManager.SimpleContactQuery Then
                        If TypeOf Me.ParentForm Is frmEntityPicker Then
                            ' Inside the entity picker set to pick from all contacts, the host's
                            ' current query is ignored and the fragment stays empty.
                            If DirectCast(Me.ParentForm, frmEntityPicker).SelectFrom = GallanexEnumorators.SelectFrom.AllContacts Then
                                ContactQueryString = String.Empty
                            Else
                                Select Case (CType((HostApplication.ApplicationState.CurrentContactQuery), Act.UI.UILookupManager.SimpleContactQuery).QueryType)
                                    Case Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.Favourite, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.Group, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.Selection
                                        For Each _Contact As Act.Framework.Contacts.Contact In HostApplication.ApplicationState.CurrentContactList
                                            ' Each contact in the current list adds one ID
                                            ' equality, and every one after the first is preceded
                                            ' by OR. For contacts A and B the result is "
                                            ' [CONTACT].[CONTACTID] =  'A'  OR
                                            ' [CONTACT].[CONTACTID] =  'B' ". An empty list leaves
                                            ' the string empty.
                                            ContactQueryString += IIf(ContactQueryString = String.Empty, "", " OR ") + " [CONTACT].[CONTACTID] =  '" & _Contact.ID.ToString & "' "
                                        Next
                                    Case Else
                                        '// do nothing but return empty string
                                        ContactQueryString = String.Empty
                                End Select
                            End If
                        Else
                            ' Same favourite/group/selection ID list as above, used when the
                            ' control is not hosted in the picker.
                            Select Case (CType((HostApplication.ApplicationState.CurrentContactQuery), Act.UI.UILookupManager.SimpleContactQuery).QueryType)
                                Case Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.Favourite, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.Group, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType.Selection
                                    For Each _Contact As Act.Framework.Contacts.Contact In HostApplication.ApplicationState.CurrentContactList
                                        ContactQueryString += IIf(ContactQueryString = String.Empty, "", " OR ") + " [CONTACT].[CONTACTID] =  '" & _Contact.ID.ToString & "' "
                                    Next
                                Case Else
                                    '// do nothing but return empty string
                                    ContactQueryString = String.Empty
                            End Select
                        End If
                    ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Lookups.SelectedContactQuery Then
                        ' A selected-contact query always becomes the ID list, with no query-type
                        ' check.
                        For Each _Contact As Act.Framework.Contacts.Contact In HostApplication.ApplicationState.CurrentContactList
                            ContactQueryString += IIf(ContactQueryString = String.Empty, "", " OR ") + " [CONTACT].[CONTACTID] =  '" & _Contact.ID.ToString & "' "
                        Next
                    ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Groups.Group Then
                        ' Standard mode returns only the link-table condition, so the surrounding
                        ' SQL must already join GROUP_CONTACT. The other mode adds the CONTACT to
                        ' GROUP_CONTACT join condition itself.
                        If EntitySQLMode = GallanexEnumorators.EntitySQLStandard.Standard Then
                            ContactQueryString = " (GROUP_CONTACT.GROUPID = '" & CType(HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Groups.Group).ID.ToString & "')"
                        Else
                            ContactQueryString = " CONTACT.CONTACTID = GROUP_CONTACT.CONTACTID AND (GROUP_CONTACT.GROUPID = '" & CType(HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Groups.Group).ID.ToString & "')"
                        End If

                    ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Companies.Company Then
                        ' Same two shapes as the group case, this time through COMPANY_CONTACT and
                        ' the company's ID.
                        If EntitySQLMode = GallanexEnumorators.EntitySQLStandard.Standard Then
                            ContactQueryString = "(COMPANY_CONTACT.COMPANYID = '" & CType(HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Companies.Company).ID.ToString & "')"
                        Else
                            ContactQueryString = " CONTACT.CONTACTID = COMPANY_CONTACT.CONTACTID AND (COMPANY_CONTACT.COMPANYID = '" & CType(HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Companies.Company).ID.ToString & "')"
                        End If

                    ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Opportunities.Opportunity Then
                        ' Same two shapes again, through CONTACT_OPPORTUNITY and the opportunity's
                        ' ID.
                        If EntitySQLMode = GallanexEnumorators.EntitySQLStandard.Standard Then
                            ContactQueryString = " (CONTACT_OPPORTUNITY.OPPORTUNITYID = '" & CType(HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Opportunities.Opportunity).ID.ToString & "')"

                        Else
                            ContactQueryString = " CONTACT.CONTACTID = CONTACT_OPPORTUNITY.CONTACTID AND (CONTACT_OPPORTUNITY.OPPORTUNITYID = '" & CType(HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Opportunities.Opportunity).ID.ToString & "')"
                        End If

                    Else
                        ' Every other query type is treated as a general contact lookup, and the
                        ' shared all-contacts flag is cleared before deciding.
                        IsCurrentContactQueryAllContacts = False
                        Dim _AllContacts As Boolean = False
                        ' Only contact-selection mode inside the picker set to all contacts turns
                        ' this branch into an empty fragment.
                        If (CType(Me, usrViewGeneric).EntityViewMode = GallanexEnumorators.EntityViewMode.ContactSelection) _
                        AndAlso TypeOf Me.ParentForm Is frmEntityPicker Then
                            _AllContacts = CType(Me.ParentForm, frmEntityPicker).SelectFrom = GallanexEnumorators.SelectFrom.AllContacts
                        End If
                        If _AllContacts Then
                            ContactQueryString = String.Empty
                        Else
                            ' A null query casts to Nothing and leaves the fragment empty. A query
                            ' of an unrelated type makes DirectCast throw, which is logged in the
                            ' catch and yields empty.
                            Dim contactQuery As Act.Framework.Lookups.ContactLookup = _
                                DirectCast(HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Lookups.ContactLookup)
                            If contactQuery IsNot Nothing Then
                                Dim lookupCriteria As Act.Framework.Lookups.Criteria() = _
                                    contactQuery.GetLookupCriteria()
                                ' The lookup's criteria array is translated into SQL by
                                ' ConvertACTCriteriatoSQLWhereString.
                                ContactQueryString = ConvertACTCriteriatoSQLWhereString(lookupCriteria)
                            End If
                        End If
                    End If
                    Return ContactQueryString

            End Select
        Catch ex As Exception

            LogError.Write(ex, "SQLWhereStringfromACTContactQuery")
        End Try
        ' Reached for host types other than the two handled ones, and after a logged exception.
        Return String.Empty
    End Function


    ''' <summary>
    ''' Builds the full WHERE fragment for one table by combining the host-query part and the
    ''' filter-panel part. Table names with no code in their Case, and any exception, leave the Get
    ''' without a Return. In those cases the property yields Nothing, the String default.
    ''' </summary>
    Private ReadOnly Property GetWhereStringFromUI(ByVal CurrentHostTableName As ACTTableName) As String
        Get
            Try

                Select Case CurrentHostTableName

                    Case ACTTableName.None

                    Case ACTTableName.Activity


                        Dim SQLString As String

                        ' The activity table starts from the filter panels alone; there is no
                        ' host-query part.
                        SQLString = GetWhereStringfromFilterPanels()

                        Select Case EntityViewMode
                            Case EntityViewMode.TabbedActivity
                                ' This test reads the HostTableName member, not the
                                ' CurrentHostTableName argument.
                                Select Case HostTableName
                                    Case ACTTableName.Activity
                                        ' In a tabbed activity view, the panel fragment is
                                        ' discarded and replaced by the current contact's
                                        ' activities.
                                        SQLString = " (CONTACT_ACTIVITY.CONTACTID = '" & HostApplication.ApplicationState.CurrentContact.ID.ToString & "')"
                                    Case Else

                                End Select
                            Case Else
                        End Select

                        Return SQLString

                    Case ACTTableName.Company

                        Dim sqlCompanyQuery As String
                        Dim sqlFilterPanels As String

                        ' Both fragments are computed first and then combined. Both empty gives
                        ' empty, and one empty gives the other. Both present gives "query AND
                        ' panels", so "(A)" and "(B)" become "(A) AND (B)".
                        sqlCompanyQuery = SQLWhereStringfromACTCompanyQuery()
                        sqlFilterPanels = GetWhereStringfromFilterPanels()

                        If sqlCompanyQuery = String.Empty And sqlFilterPanels = String.Empty Then
                            Return String.Empty
                        ElseIf Not sqlCompanyQuery = String.Empty And sqlFilterPanels = String.Empty Then
                            Return sqlCompanyQuery
                        ElseIf sqlCompanyQuery = String.Empty And Not sqlFilterPanels = String.Empty Then
                            Return sqlFilterPanels
                        ElseIf Not sqlCompanyQuery = String.Empty And Not sqlFilterPanels = String.Empty Then
                            Return sqlCompanyQuery & " AND " & sqlFilterPanels
                        Else
                            Return String.Empty
                        End If


                    Case ACTTableName.Contact
                        Dim sqlContactQuery As String
                        Dim sqlfilterPanels As String

                        ' Contacts use the same combining rule, with
                        ' GetWhereStringfromACTContactQuery supplying the query part.
                        sqlContactQuery = GetWhereStringfromACTContactQuery()
                        sqlfilterPanels = GetWhereStringfromFilterPanels()

                        If sqlContactQuery = String.Empty And sqlfilterPanels = String.Empty Then
                            Return String.Empty
                        ElseIf Not sqlContactQuery = String.Empty And sqlfilterPanels = String.Empty Then
                            Return sqlContactQuery
                        ElseIf sqlContactQuery = String.Empty And Not sqlfilterPanels = String.Empty Then
                            Return sqlfilterPanels
                        ElseIf Not sqlContactQuery = String.Empty And Not sqlfilterPanels = String.Empty Then
                            Return sqlContactQuery & " AND " & sqlfilterPanels
                        Else
                            Return String.Empty
                        End If


                    Case ACTTableName.Invoice

                    Case ACTTableName.Group
                        Dim _GroupQuery As String
                        Dim _Filter As String

                        ' Groups use the same combining rule, with the group-lookup fragment as
                        ' the query part.
                        _GroupQuery = SQLWhereStringfromACTGroupQuery()
                        _Filter = GetWhereStringfromFilterPanels()

                        If _GroupQuery = String.Empty And _Filter = String.Empty Then
                            Return String.Empty
                        ElseIf Not _GroupQuery = String.Empty And _Filter = String.Empty Then
                            Return _GroupQuery
                        ElseIf _GroupQuery = String.Empty And Not _Filter = String.Empty Then
                            Return _Filter
                        ElseIf Not _GroupQuery = String.Empty And Not _Filter = String.Empty Then
                            Return _GroupQuery & " AND " & _Filter
                        Else
                            Return String.Empty
                        End If

                    Case ACTTableName.Print

                    Case ACTTableName.Project

                    Case ACTTableName.Opportunity

                        Dim _Opportunityquery As String
                        Dim _FilterPanels As String

                        ' Opportunities use the same combining rule, with the opportunity fragment
                        ' as the query part.
                        _Opportunityquery = SQLWhereStringfromACTOpportunityQuery()
                        _FilterPanels = GetWhereStringfromFilterPanels()

                        If _Opportunityquery = String.Empty And _FilterPanels = String.Empty Then
                            Return String.Empty
                        ElseIf Not _Opportunityquery = String.Empty And _FilterPanels = String.Empty Then
                            Return _Opportunityquery
                        ElseIf _Opportunityquery = String.Empty And Not _FilterPanels = String.Empty Then
                            Return _FilterPanels
                        ElseIf Not _Opportunityquery = String.Empty And Not _FilterPanels = String.Empty Then
                            Return _Opportunityquery & " AND " & _FilterPanels
                        Else
                            Return String.Empty
                        End If

                    Case ACTTableName.WelcomeGroupSelection

                End Select
            Catch ex As Exception

                LogError.Write(ex, "GetWhereStringFromUI")
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Converts the current group query into a WHERE fragment. A simple group query gives no
    ''' restriction, and any other query is cast to GroupLookup and its criteria are converted.
    ''' After a logged exception the function ends without a Return, so it yields Nothing.
    ''' </summary>
    Private Function SQLWhereStringfromACTGroupQuery() As String

        Try
            Dim QueryCriteriaString As String = String.Empty

            Select Case HostApplicationType
                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.BasicApp
                    Return String.Empty

                Case GallanexEnumorators.HostApplicationType.ShellApp
                    ' A simple group query contributes nothing, whatever its kind.
                    If TypeOf HostApplication.ApplicationState.CurrentGroupQuery Is Act.UI.UILookupManager.SimpleGroupQuery Then
                        Return String.Empty
                    Else
                        Dim groupQuery As Act.Framework.Lookups.GroupLookup = _
                            DirectCast(HostApplication.ApplicationState.CurrentGroupQuery, Act.Framework.Lookups.GroupLookup)
                        If groupQuery IsNot Nothing Then
                            Dim lookupCriteria As Act.Framework.Lookups.Criteria() = _
                                groupQuery.GetLookupCriteria()
                            ' A null lookup skips this step, leaving the fragment empty.
                            QueryCriteriaString = ConvertACTCriteriatoSQLWhereString(lookupCriteria)
                        End If
                    End If
            End Select
            ' Also returns empty for host types other than BasicApp and ShellApp.
            Return QueryCriteriaString
        Catch ex As Exception
            LogError.Write(ex, "SQLWhereStringfromACTGroupQuery")
        End Try
    End Function

    ''' <summary>
    ''' Company counterpart of the group builder. A simple company query gives empty, and any other
    ''' query is converted from CompanyLookup criteria. An exception is logged and yields Nothing.
    ''' </summary>
    Private Function SQLWhereStringfromACTCompanyQuery() As String


        Try
            Dim QueryCriteriaString As String = String.Empty

            Select Case HostApplicationType
                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.BasicApp
                    Return String.Empty

                Case GallanexEnumorators.HostApplicationType.ShellApp
                    If TypeOf HostApplication.ApplicationState.CurrentCompanyQuery Is Act.UI.UILookupManager.SimpleCompanyQuery Then
                        Return String.Empty
                    Else
                        Dim companyQuery As Act.Framework.Lookups.CompanyLookup = _
                            DirectCast(HostApplication.ApplicationState.CurrentCompanyQuery, Act.Framework.Lookups.CompanyLookup)
                        If companyQuery IsNot Nothing Then

                            Dim lookupCriteria As Act.Framework.Lookups.Criteria() = _
                                companyQuery.GetLookupCriteria()
                            ' A null lookup skips the conversion, so the fragment stays empty.
                            QueryCriteriaString = ConvertACTCriteriatoSQLWhereString(lookupCriteria)
                        End If
                    End If
            End Select
            Return QueryCriteriaString

        Catch ex As Exception

            LogError.Write(ex, "SQLWhereStringfromACTCompanyQuery")
        End Try
    End Function

    ''' <summary>
    ''' Converts the current opportunity query into a WHERE fragment. Of the simple queries, only
    ''' type All can restrict anything, and an OpportunityLookup is converted from its criteria.
    ''' Other query types give empty, and so does a logged exception.
    ''' </summary>
    Private Function SQLWhereStringfromACTOpportunityQuery() As String

        Try
            Dim QueryCriteriaString As String = String.Empty

            Select Case HostApplicationType
                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.BasicApp
                    Return String.Empty

                Case GallanexEnumorators.HostApplicationType.ShellApp
                    If TypeOf HostApplication.ApplicationState.CurrentOpportunityQuery Is Act.UI.UILookupManager.SimpleOpportunityQuery Then
                        Select Case CType(HostApplication.ApplicationState.CurrentOpportunityQuery, Act.UI.UILookupManager.SimpleOpportunityQuery).QueryType
                            Case Act.UI.UILookupManager.SimpleOpportunityQuery.OpportunityQueryType.All
                                ' If the current list holds as many opportunities as the framework
                                ' returns for a null lookup, it is taken as everything and no
                                ' restriction is added. Only the counts are compared, not the IDs.
                                If HostApplication.ApplicationState.CurrentOpportunities.Count = HostFramework.Opportunities.GetOpportunities(Nothing).Count Then
                                    QueryCriteriaString = String.Empty
                                Else
                                    Dim opportunityList As String = String.Empty

                                    For Each opportunity As Act.Framework.Opportunities.Opportunity In HostApplication.ApplicationState.CurrentOpportunities
                                        ' Each current opportunity adds one ID equality, joined
                                        ' with OR. For IDs a and b the text becomes
                                        ' "[OPPORTUNITY].[OPPORTUNITYID] = 'a' OR
                                        ' [OPPORTUNITY].[OPPORTUNITYID] = 'b'".
                                        opportunityList += IIf(opportunityList = String.Empty, "", " OR ") + "[OPPORTUNITY].[OPPORTUNITYID] = '" & opportunity.ID.ToString & "'"
                                    Next

                                    ' An empty current list becomes "1 = 0", so the fragment
                                    ' matches no rows instead of collapsing to no restriction.
                                    If opportunityList = String.Empty Then opportunityList = "1 = 0"
                                    ' The list is wrapped in parentheses so that its ORs stay
                                    ' grouped when the caller adds AND and the panel fragment.
                                    QueryCriteriaString = "( " & opportunityList & " )"
                                End If


                            Case Else
                                ' do nothing
                                QueryCriteriaString = String.Empty
                        End Select
                    ElseIf TypeOf HostApplication.ApplicationState.CurrentOpportunityQuery Is Act.Framework.Lookups.OpportunityLookup Then
                        Dim opportunityQuery As Act.Framework.Lookups.OpportunityLookup = _
                            DirectCast(HostApplication.ApplicationState.CurrentOpportunityQuery, Act.Framework.Lookups.OpportunityLookup)
                        If opportunityQuery IsNot Nothing Then
                            Dim lookupCriteria As Act.Framework.Lookups.Criteria() = _
                                opportunityQuery.GetLookupCriteria()
                            ' A null lookup skips this step; a current query of any other type
                            ' also leaves the fragment empty.
                            QueryCriteriaString = ConvertACTCriteriatoSQLWhereString(lookupCriteria)
                        End If

                    End If
            End Select
            Return QueryCriteriaString
        Catch ex As Exception

            LogError.Write(ex, "SQLWhereStringfromACTOpportunityQuery")
        End Try
        ' Reached after a logged exception.
        Return String.Empty
    End Function

#End Region


#Region "LayoutFiles - Details"

#Region "Layout files - Read Write and fix error in code"

    ''' <summary>
    ''' Ensures a layout file exists at the given path and reports whether one is there. It first
    ''' checks whether the file is already present. If not, it copies the shared EntityName.dly
    ''' file, and if that is also missing it creates a fresh designer layout for most table types.
    ''' The result is always the final disk check, which also runs after a logged exception.
    ''' </summary>
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileNameAndPath As String) As Boolean
        Try


            If IO.File.Exists(CurrentLayoutFileNameAndPath) Then
                Return True
            End If


            '// ok so undoubtedly it dosent exist in the user directory on the first run as we just copied a null collection file over from the setup previously to load the gridex view for this form
            '// So We are going to copy the file from the shared directory to save folder2
            ' for instance sharedlistview to locallistivew
            '// However this can only be done if the file exists in the shared directory
            Dim SharedFile As String = Preferences.PreferenceFolderShared() & EntityName & ".dly"
            If Not IO.File.Exists(CurrentLayoutFileNameAndPath) And IO.File.Exists(SharedFile) Then
                ' The copy does not overwrite, and it runs only when the target is missing, so the
                ' target never already exists at this point.
                IO.File.Copy(SharedFile, CurrentLayoutFileNameAndPath)
            End If

            '// now if that fails it means that the file will have broken and we need to fix this error
            If Not IO.File.Exists(CurrentLayoutFileNameAndPath) Then
                ' Contact, company, group, opportunity and welcome-group tables are left without a
                ' file; every other table name gets a new layout.
                Select Case HostTableName
                    Case ACTTableName.Contact
                        '// stays blank 
                    Case ACTTableName.Company
                        '// stays blank 
                    Case ACTTableName.Group
                        '// stays blank 
                    Case ACTTableName.Opportunity
                        '// stays blank 
                    Case ACTTableName.WelcomeGroupSelection
                        '// stays blank 
                    Case Else


                        '// Create a new form layout 
                        Dim designerShell As New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileNameAndPath, New Form, EntityName, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), True, True)
                        ' The DesignerShell is built with a throwaway Form and released at once.
                        ' Whether it produced the file is judged only by the existence check that
                        ' follows.
                        designerShell = Nothing
                End Select
            End If

            If IO.File.Exists(CurrentLayoutFileNameAndPath) Then
                Return True
            End If
        Catch ex As Exception

            LogError.Write(ex, "CurrentlayoutFileExists")
        End Try

        ' Also reached after an exception, so the caller still gets the true state of the disk.
        Return IO.File.Exists(CurrentLayoutFileNameAndPath)
    End Function

#End Region

#Region "Detail Tables Only"

    ''' <summary>
    ''' Full path of the details grid layout. With shared preferences, the folder is
    ''' PreferencesEntity's shared folder and the name depends on splitter mode: BothListView uses
    ''' the both-view name, and every other mode uses the list-view name. Without shared
    ''' preferences, the entity's local folder and the list-view name are always used, whatever the
    ''' splitter mode.
    ''' </summary>
    Public ReadOnly Property CurrentDetailsLayoutFileNameAndPath() As String
        Get
            Dim CurrentLayoutFileNameAndPath As String = String.Empty

            If Preferences.SharedPreferences Then
                'G/Folder/Quote.Name.dly
                If SplitContainerGetViewMode() = SplitterMode.BothListView Then
                    CurrentLayoutFileNameAndPath = PreferencesEntity.PreferenceFolderShared & CurrentGridExLayoutFileNameBothView

                    Return CurrentLayoutFileNameAndPath
                Else

                    CurrentLayoutFileNameAndPath = PreferencesEntity.PreferenceFolderShared & CurrentGridExLayoutFileNameListView
                    Return CurrentLayoutFileNameAndPath
                End If
            Else
                CurrentLayoutFileNameAndPath = Preferences.PreferenceFolderLocal(EntityName) & CurrentGridExLayoutFileNameListView
                Return CurrentLayoutFileNameAndPath
            End If

        End Get
    End Property


#End Region


#Region "ListView Details"
    ''' <summary>
    ''' Reads and writes the details layout name that Preferences stores under EntityName plus a
    ''' view key. In a tabbed activity view, the tab mode picks CompanyView, ContactView, GroupsView
    ''' or OpportunitiesView, and unlisted tab modes fall back to GroupsView. Every other view mode
    ''' uses ListView.
    ''' </summary>
    Public Overloads Property CurrentDetailsLayoutFileName() As String
        Get

            Select Case EntityViewMode
                Case EntityViewMode.TabbedActivity

                    Select Case EntityTabMode
                        Case EntityTabMode.Company
                            Return Preferences.CurrentDetailsLayoutFileName(EntityName, "CompanyView")
                        Case EntityTabMode.Contact
                            Return Preferences.CurrentDetailsLayoutFileName(EntityName, "ContactView")
                        Case EntityTabMode.Group
                            Return Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView")
                        Case EntityTabMode.Opportunity
                            Return Preferences.CurrentDetailsLayoutFileName(EntityName, "OpportunitiesView")
                        Case Else
                            ' Unlisted tab modes share the GroupsView key with the Group tab.
                            Return Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView")
                    End Select
                ' the activity tabbed views have the view name in the specific file name
                Case EntityViewMode.ActivitySelection

                    Return Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView")
            End Select


            ' View modes other than TabbedActivity read the ListView key.
            Return Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView")


        End Get

        Set(ByVal Value As String)

            ' The setter mirrors the getter's key choice. A value written is therefore read back
            ' only while EntityViewMode and EntityTabMode stay unchanged.
            Select Case EntityViewMode

                Case EntityViewMode.TabbedActivity

                    Select Case EntityTabMode
                        Case EntityTabMode.Company
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "CompanyView") = Value
                        Case EntityTabMode.Contact
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "ContactView") = Value

                        Case EntityTabMode.Group
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView") = Value
                        Case EntityTabMode.Opportunity
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "OpportunitiesView") = Value
                        Case Else
                            ' Unlisted tab modes write to the same GroupsView key as the Group
                            ' tab, overwriting it.
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView") = Value

                    End Select
                Case EntityViewMode.ActivitySelection

                    Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView") = Value

                Case Else
                    ' Every view mode other than TabbedActivity writes the shared ListView key,
                    ' the same one ActivitySelection uses.
                    Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView") = Value
            End Select
        End Set
    End Property

#End Region


#End Region


End Class
