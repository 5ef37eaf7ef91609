' Builds pieces of SQL text from the control's current state. The first property turns the custom
' sort criteria into one of two strings. Called with False, it yields select-list columns aliased
' ordfld1, ordfld2 and so on. Called with True, it yields the matching ORDER BY list. The second
' property picks the FROM clause for a host table, adding a linking table when the activity tab or
' the current contact query ties the rows to a contact, company, group or opportunity. Both read
' shared control members instead of arguments, and both log any exception and return Nothing
' instead of passing it on.
Option Strict OFF
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Windows.Forms.Control
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.SearchManagers
Imports Act.UI
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Controls
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit.Utilities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.WebService.ACTITOWebService
Imports Gallanex.Common.WebService.Utilities
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Act.Framework.Activities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Controls.GridEx
Imports Gallanex.Common.Data
Imports Gallanex.Common.Views.Utilities
Imports Gallanex.Common.WebService
Imports System.Windows.Forms
Imports JanusData = Janus.Data
Imports Act.Shared.Collections
Imports DevExpress.Utils.Extensions


Partial Public Class usrViewGeneric
    Inherits UserControl

#Region "Properties"




    ''' <summary>
    ''' Walks CustomTableSortCriteria once and appends one entry per handled criterion, separated by
    ''' ", ". With OrderByString False each entry is a column or a '' placeholder aliased ordfldN.
    ''' With True each entry is "ordfldN ASC" or "ordfldN DESC". Both calls number criteria the same
    ''' way, so their aliases agree on the same list.
    ''' </summary>
    Private ReadOnly Property GetOrderStringSQLFromEntity(ByVal CurrentHostTableName As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal OrderByString As Boolean) As String
        Get
            Dim ReturnString As String
            Try
                ReturnString = String.Empty
                ' With no criteria collection, or an empty one, the loop adds nothing and the
                ' property returns an empty string.
                If Not Me.CustomTableSortCriteria Is Nothing Then
                    ' COUNT advances for every criterion, including ones that add no text, so N in
                    ' ordfldN is the criterion's 1-based position in the list.
                    Dim COUNT As Integer = 0
                    For Each i As Act.Shared.Collections.SortCriteria In Me.CustomTableSortCriteria
                        COUNT += 1
                        ' A custom entity field adds nothing in either mode, although COUNT has
                        ' already advanced, so the next alias skips that number. This condition,
                        ' like the contact one below, reduces to the type test alone.
                        If TypeOf i.Property Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor Or (TypeOf i.Property Is Act.Framework.CustomEntities.CustomEntityFieldDescriptor And OrderByString = True) Then
                        ElseIf TypeOf i.Property Is Act.Framework.Contacts.ContactFieldDescriptor Or (TypeOf i.Property Is Act.Framework.Contacts.ContactFieldDescriptor And OrderByString = True) Then
                            Dim ordfld As String = String.Empty
                            ' The field's Alias is used as the column name when set, with
                            ' DisplayName as the fallback; the company, group, opportunity and
                            ' mutable-entity branches do the same.
                            If TryCast(i.Property, Act.Framework.Contacts.ContactFieldDescriptor).Alias Is Nothing Then
                                ordfld = TryCast(i.Property, Act.Framework.Contacts.ContactFieldDescriptor).DisplayName
                            Else
                                ordfld = TryCast(i.Property, Act.Framework.Contacts.ContactFieldDescriptor).Alias
                            End If
                            If OrderByString = False Then
                                ' VB enum names are case-insensitive, so ACTTableName.CONTACT here
                                ' and ACTTableName.Contact elsewhere are the same member.
                                If CurrentHostTableName = ACTTableName.CONTACT Then
                                    ' Any "]" in the name is doubled so the bracketed identifier
                                    ' stays closed. Example: criteria Last Name then City with
                                    ' host CONTACT give " [CONTACT].[Last Name] as ordfld1,
                                    ' [CONTACT].[City] as ordfld2".
                                    ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " [CONTACT].[" + ordfld.Replace("]", "]]") + "] as ordfld" & COUNT.ToString
                                Else
                                    ' Any contact field reaches this branch whatever the host. For
                                    ' a non-contact host it still emits an empty-string column
                                    ' under its alias, so the ORDER BY entry with that number has
                                    ' something to refer to.
                                    ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " '' as ordfld" & COUNT.ToString
                                End If
                            Else
                                ' Example: Last Name ascending then City descending give " ordfld1
                                ' ASC ,  ordfld2 DESC ".
                                ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " ordfld" & COUNT.ToString + IIf(i.Order = System.ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ").ToString
                            End If
                        ElseIf (TypeOf i.Property Is Act.Framework.Companies.CompanyFieldDescriptor And CurrentHostTableName = ACTTableName.COMPANY) Or (TypeOf i.Property Is Act.Framework.Companies.CompanyFieldDescriptor And OrderByString = True) Then
                            ' A company field gets here only when the host is COMPANY or the ORDER
                            ' BY list is being built. In select mode for another host it falls
                            ' through to the later branches instead.
                            Dim ordfld As String = String.Empty
                            If TryCast(i.Property, Act.Framework.Companies.CompanyFieldDescriptor).Alias Is Nothing Then
                                ordfld = TryCast(i.Property, Act.Framework.Companies.CompanyFieldDescriptor).DisplayName
                            Else
                                ordfld = TryCast(i.Property, Act.Framework.Companies.CompanyFieldDescriptor).Alias
                            End If
                            If OrderByString = False Then
                                If CurrentHostTableName = ACTTableName.COMPANY Then
                                    ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " [COMPANY].[" + ordfld.Replace("]", "]]") + "] as ordfld" & COUNT.ToString
                                Else
                                    ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " '' as ordfld" & COUNT.ToString
                                End If
                            Else
                                ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " ordfld" & COUNT.ToString + IIf(i.Order = System.ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ").ToString
                            End If
                        ElseIf (TypeOf i.Property Is Act.Framework.Groups.GroupFieldDescriptor And CurrentHostTableName = ACTTableName.GROUP) Or (TypeOf i.Property Is Act.Framework.Groups.GroupFieldDescriptor And OrderByString = True) Then
                            ' Same rule as the company branch, keyed on GROUP: a group field for
                            ' another host in select mode goes on to the later branches.
                            Dim ordfld As String = String.Empty
                            If TryCast(i.Property, Act.Framework.Groups.GroupFieldDescriptor).Alias Is Nothing Then
                                ordfld = TryCast(i.Property, Act.Framework.Groups.GroupFieldDescriptor).DisplayName
                            Else
                                ordfld = TryCast(i.Property, Act.Framework.Groups.GroupFieldDescriptor).Alias
                            End If
                            If OrderByString = False Then
                                If CurrentHostTableName = ACTTableName.GROUP Then
                                    ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " [GROUP].[" + ordfld.Replace("]", "]]") + "] as ordfld" & COUNT.ToString
                                Else
                                    ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " '' as ordfld" & COUNT.ToString
                                End If
                            Else
                                ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " ordfld" & COUNT.ToString + IIf(i.Order = System.ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ").ToString
                            End If
                        ElseIf (TypeOf i.Property Is Act.Framework.Opportunities.OpportunityFieldDescriptor And CurrentHostTableName = ACTTableName.OPPORTUNITY) Or (TypeOf i.Property Is Act.Framework.Opportunities.OpportunityFieldDescriptor And OrderByString = True) Then
                            ' Same rule again, keyed on OPPORTUNITY.
                            Dim ordfld As String = String.Empty
                            If TryCast(i.Property, Act.Framework.Opportunities.OpportunityFieldDescriptor).Alias Is Nothing Then
                                ordfld = TryCast(i.Property, Act.Framework.Opportunities.OpportunityFieldDescriptor).DisplayName
                            Else
                                ordfld = TryCast(i.Property, Act.Framework.Opportunities.OpportunityFieldDescriptor).Alias
                            End If
                            If OrderByString = False Then
                                If CurrentHostTableName = ACTTableName.OPPORTUNITY Then
                                    ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " [OPPORTUNITY].[" + ordfld.Replace("]", "]]") + "] as ordfld" & COUNT.ToString
                                Else
                                    ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " '' as ordfld" & COUNT.ToString
                                End If
                            Else
                                ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " ordfld" & COUNT.ToString + IIf(i.Order = System.ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ").ToString
                            End If
                        ElseIf (TypeOf i.Property Is Act.Framework.MutableEntities.MutableEntityFieldDescriptor And CurrentHostTableName = ACTTableName.OPPORTUNITY) Or (TypeOf i.Property Is Act.Framework.MutableEntities.MutableEntityFieldDescriptor And OrderByString = True) Then
                            ' Reached for a mutable-entity field when the host is OPPORTUNITY or
                            ' in ORDER BY mode.
                            Dim ordfld As String = String.Empty
                            If TryCast(i.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias Is Nothing Then
                                ordfld = TryCast(i.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName
                            Else
                                ordfld = TryCast(i.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).Alias
                            End If
                            If OrderByString = False Then
                                ' In select mode the real column is used only when the field's
                                ' TableName is "TBL_OPPORTUNITY". A mutable-entity field from any
                                ' other table gets the '' placeholder.
                                If CurrentHostTableName = ACTTableName.OPPORTUNITY And TryCast(i.Property, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).TableName = "TBL_OPPORTUNITY" Then
                                    ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " [OPPORTUNITY].[" + ordfld.Replace("]", "]]") + "] as ordfld" & COUNT.ToString
                                Else
                                    ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " '' as ordfld" & COUNT.ToString
                                End If
                            Else
                                ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " ordfld" & COUNT.ToString + IIf(i.Order = System.ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ").ToString
                            End If
                        Else
                            ' Every other descriptor type, and any field left over by the host
                            ' tests above, still takes its alias number: a '' column in select
                            ' mode, or a sort entry in ORDER BY mode.
                            If OrderByString = False Then
                                ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " '' as ordfld" & COUNT.ToString
                            Else
                                ReturnString += IIf(ReturnString = String.Empty, "", ", ").ToString + " ordfld" & COUNT.ToString + IIf(i.Order = System.ComponentModel.ListSortDirection.Ascending, " ASC ", " DESC ").ToString
                            End If
                        End If
                    Next
                End If
                ' The result starts with a space and has no SELECT or ORDER BY keyword, so the
                ' caller supplies those around it.
                Return ReturnString
            Catch ex As Exception
                ' After logging, the Get ends without a Return, so the property yields Nothing
                ' rather than an empty string on failure.
                LogError.Write(ex, "GetOrderStringFromEntity")
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Returns the table part of a FROM clause, without the FROM keyword, for the given host table.
    ''' It yields Nothing for tables not listed below, for activity tab modes not handled, and on
    ''' any error.
    ''' </summary>
    Private ReadOnly Property GetFromStringFromACT(ByVal CurrentHostTableName As Gallanex.Common.Classes.ACTData.ACTTableName) As String
        Get
            Try
                Select Case CurrentHostTableName
                    Case ACTTableName.Activity
                        ' Under the Framework host type, activities come from the plain table.
                        ' Otherwise the entity tab decides whether a linking table is added.
                        If Me.HostApplicationType = HostApplicationType.Framework Then
                            Return "ACTIVITY"
                        Else
                            Select Case Me.EntityTabMode
                                ' Email, note and calendar tabs read the activity table alone.
                                Case EntityTabMode.Email, EntityTabMode.Note, EntityTabMode.Calendar
                                    Return "ACTIVITY"
                                Case EntityTabMode.Contacts
                                    ' EntitySQLMode chooses between an INNER JOIN with its ON
                                    ' condition and an old-style comma list. The comma list
                                    ' carries no join condition, so without one in the WHERE
                                    ' clause it gives a cross product.
                                    If EntitySQLMode = EntitySQLStandard.JOIN Then
                                        Return "ACTIVITY INNER JOIN CONTACT_ACTIVITY ON CONTACT_ACTIVITY.ACTIVITYID =ACTIVITY.ACTIVITYID "
                                    Else
                                        Return "ACTIVITY, CONTACT_ACTIVITY"
                                    End If
                                Case EntityTabMode.Companies
                                    If EntitySQLMode = EntitySQLStandard.JOIN Then
                                        Return "ACTIVITY INNER JOIN COMPANY_ACTIVITY ON COMPANY_ACTIVITY.ACTIVITYID =ACTIVITY.ACTIVITYID "
                                    Else
                                        Return "ACTIVITY, COMPANY_ACTIVITY"
                                    End If
                                Case EntityTabMode.Groups
                                    If EntitySQLMode = EntitySQLStandard.JOIN Then
                                        Return "ACTIVITY INNER JOIN GROUP_ACTIVITY ON GROUP_ACTIVITY.ACTIVITYID =ACTIVITY.ACTIVITYID "
                                    Else
                                        Return "ACTIVITY, GROUP_ACTIVITY"
                                    End If
                                Case EntityTabMode.Opportunities
                                    If EntitySQLMode = EntitySQLStandard.JOIN Then
                                        Return "ACTIVITY INNER JOIN OPPORTUNITY_ACTIVITY ON OPPORTUNITY_ACTIVITY.ACTIVITYID =ACTIVITY.ACTIVITYID "
                                    Else
                                        Return "ACTIVITY, OPPORTUNITY_ACTIVITY"
                                    End If
                                ' An unhandled tab mode returns nothing here and falls out of the
                                ' Select, reaching the final Return Nothing.
                                Case Else

                            End Select
                        End If
                    Case ACTTableName.Associations
                        Return "ASSOCIATIONS"
                    Case ACTTableName.Attachment
                        Return "ATTACHMENT"
                    Case ACTTableName.Company
                        Return "COMPANY"
                    Case ACTTableName.Contact
                        If Me.HostApplicationType = HostApplicationType.Framework Then
                            Return "CONTACT"
                        Else
                            ' The host application's current contact query decides the contact
                            ' source. When it is Nothing or a SimpleContactQuery, the contact
                            ' table alone is used.
                            If Me.HostApplication.ApplicationState.CurrentContactQuery Is Nothing Then
                                Return "CONTACT"
                            ElseIf TypeOf Me.HostApplication.ApplicationState.CurrentContactQuery Is Act.UI.UILookupManager.SimpleContactQuery Then
                                Return "CONTACT"
                            Else
                                ' When the current query is a group, company or opportunity, the
                                ' matching linking table is joined on CONTACTID. The JOIN and
                                ' comma forms follow EntitySQLMode as for activities.
                                If TypeOf Me.HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Groups.Group Then
                                    If EntitySQLMode = EntitySQLStandard.JOIN Then
                                        Return "CONTACT INNER JOIN [GROUP_CONTACT] ON CONTACT.CONTACTID = GROUP_CONTACT.CONTACTID "
                                    Else
                                        Return "CONTACT, GROUP_CONTACT"
                                    End If
                                ElseIf TypeOf Me.HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Companies.Company Then
                                    If EntitySQLMode = EntitySQLStandard.JOIN Then
                                        Return "CONTACT INNER JOIN [COMPANY_CONTACT] ON CONTACT.CONTACTID = COMPANY_CONTACT.CONTACTID "
                                    Else
                                        Return "CONTACT, COMPANY_CONTACT"
                                    End If
                                ElseIf TypeOf Me.HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Opportunities.Opportunity Then
                                    If EntitySQLMode = EntitySQLStandard.JOIN Then
                                        Return "CONTACT INNER JOIN [CONTACT_OPPORTUNITY] ON CONTACT.CONTACTID = CONTACT_OPPORTUNITY.CONTACTID "
                                    Else
                                        Return "CONTACT, CONTACT_OPPORTUNITY"
                                    End If
                                Else
                                    ' Any other query type falls back to the contact table alone.
                                    Return "CONTACT"
                                End If
                            End If
                        End If
                    Case ACTTableName.ContactContact
                        ' The contact table appears twice, under aliases CONTACT_1 and CONTACT_2,
                        ' so both contacts in a contact-to-contact link can be read. No join
                        ' condition is given here.
                        Return "CONTACT_CONTACT, CONTACT CONTACT_1, CONTACT CONTACT_2"
                    Case ACTTableName.Custom
                        ' This exception is caught by the Catch below, logged, and turned into a
                        ' Nothing result, so callers never see it thrown.
                        Throw New Exception("TBL_CUSTOM Not supported In GetFromStringFromACT")
                    Case ACTTableName.Group
                        ' GROUP is a reserved word in SQL Server, so the table name must stay
                        ' bracketed.
                        Return "[GROUP]"
                    Case ACTTableName.History
                        Return "HISTORY"
                    Case ACTTableName.Note
                        Return "NOTE"
                    Case ACTTableName.Opportunity
                        Return "OPPORTUNITY"
                    Case ACTTableName.Product
                        Return "PRODUCTS"
                End Select
            Catch ex As Exception
                LogError.Write(ex, "GetFromStringFromACT")
            End Try
            ' Reached for unlisted table names, for unhandled tab modes, and after a logged
            ' exception.
            Return Nothing
        End Get
    End Property


#End Region

End Class
