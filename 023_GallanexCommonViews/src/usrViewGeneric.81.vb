' Links a GridEX-based generic view to the Act host application. It opens the detail view for
' whatever is selected, toggles column totals from the column popup menu, and turns the host's
' current contact, group, company or opportunity query into filter-row values or a SQL WHERE
' fragment. The lookup converters read HostApplication.ApplicationState and produce String.Empty
' when the host type is None or no query is set. Criteria lookups are passed to
' ConvertACTCriteriatoSQLWhereString, or to its Custom variant for contacts. Explicit selections
' become OR-joined ID equality clauses. Totals work as a pair: the popup caption reflects the
' column's AggregateFunction, and ShowTotal flips it and saves the layout.
#Region "Imports"

Option Explicit On
Imports Janus.Windows.GridEX
#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl
#Region "Member Declarations"


#End Region

#Region "Member Functions"
    ''' <summary>
    ''' Opens the detail view that matches the host's current list view. If an entity is selected,
    ''' it is shown directly. If none is selected, the manager's generic detail view is opened
    ''' instead. View names other than the four listed fall through the Select and do nothing.
    ''' </summary>
    Private Sub GoToDetails()
        Select Case Me.HostApplication.CurrentViewName
            Case "Act.UI.IContactListView"
                ' GetContactSelected is evaluated once for the null test and again for the value
                ' passed to ShowContact, so the two calls must agree for the right contact to
                ' open.
                If Me.GetContactSelected Is Nothing Then
                    Me.HostApplication.UIContactManager.ShowDetailView()
                Else
                    Me.HostApplication.UIContactManager.ShowContact(GetContactSelected)
                End If
                Exit Sub

            Case "Act.UI.ICompanyListView"
                If Me.GetCompanySelected Is Nothing Then
                    Me.HostApplication.UICompanyManager.ShowDetailView()
                Else
                    Me.HostApplication.UICompanyManager.ShowCompany(GetCompanySelected)
                End If
                Exit Sub

            Case "Act.UI.IGroupListView"
                If Me.GetGroupSelected Is Nothing Then
                    Me.HostApplication.UIGroupManager.ShowDetailView()
                Else
                    Me.HostApplication.UIGroupManager.ShowGroup(GetGroupSelected)
                End If
                Exit Sub

            Case "Act.UI.IOpportunityView"
                If Me.GetOpportunitySelected Is Nothing Then
                    ' With no opportunity selected, the detail view is opened with an empty
                    ' identifier argument rather than a specific opportunity.
                    Me.HostApplication.UIOpportunityManager.ShowOpportunityDetailView("")
                Else
                    Me.HostApplication.UIOpportunityManager.ShowOpportunity(GetOpportunitySelected)
                End If
                Exit Sub
        End Select
    End Sub

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Decimal, Double, Int32 and Int64 columns enable the totals button here; every other data
    ''' type enables it too.
    ''' </summary>
    Private Sub PopupMenuColumns_BeforePopup(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PopupMenuColumns.BeforePopup
        Try
            Dim EnableTotals As Boolean = True
            If Me.CurrentGridEXColumn.DataTypeCode = TypeCode.Decimal Then
                EnableTotals = True
            ElseIf Me.CurrentGridEXColumn.DataTypeCode = TypeCode.Double Then
                EnableTotals = True
            ElseIf Me.CurrentGridEXColumn.DataTypeCode = TypeCode.Int32 Then
                EnableTotals = True
            ElseIf Me.CurrentGridEXColumn.DataTypeCode = TypeCode.Int64 Then
                EnableTotals = True
            Else
                EnableTotals = True
            End If
            If EnableTotals Then
                Me.bbShowTotals.Enabled = True
                ' The caption mirrors the toggle ShowTotal performs. A column with no aggregate
                ' offers to show a total, and any column that already has an aggregate offers to
                ' hide it.
                If Me.CurrentGridEXColumn.AggregateFunction = AggregateFunction.None Then
                    Me.bbShowTotals.Caption = "Show Total for this column"
                Else
                    Me.bbShowTotals.Caption = "Hide Total for this column"
                End If
            Else
                Me.bbShowTotals.Enabled = False
            End If
        Catch ex As Exception
            ' A failure here is logged and swallowed, so the menu still opens and the button keeps
            ' whatever Enabled state and caption it had before.
            Gallanex.Common.Utilities.LogError.Write(ex, "PopupMenuColumns_BeforePopup")
        End Try
    End Sub


    ''' <summary>
    ''' Toggles the current column's total. A column with no aggregate gets Sum if its data type is
    ''' Decimal, Double, Int32 or Int64, and Count for any other type. A column that already has an
    ''' aggregate is reset to None. For example, a String column clicked twice goes None, then
    ''' Count, then None.
    ''' </summary>
    Private Sub ShowTotal()

        Try
            If Me.CurrentGridEXColumn.AggregateFunction = AggregateFunction.None Then

                If Me.CurrentGridEXColumn.DataTypeCode = TypeCode.Decimal Then
                    Me.CurrentGridEXColumn.AggregateFunction = AggregateFunction.Sum
                ElseIf Me.CurrentGridEXColumn.DataTypeCode = TypeCode.Double Then
                    Me.CurrentGridEXColumn.AggregateFunction = AggregateFunction.Sum
                ElseIf Me.CurrentGridEXColumn.DataTypeCode = TypeCode.Int32 Then
                    Me.CurrentGridEXColumn.AggregateFunction = AggregateFunction.Sum
                ElseIf Me.CurrentGridEXColumn.DataTypeCode = TypeCode.Int64 Then
                    Me.CurrentGridEXColumn.AggregateFunction = AggregateFunction.Sum
                Else
                    Me.CurrentGridEXColumn.AggregateFunction = AggregateFunction.Count
                End If
            Else
                Me.CurrentGridEXColumn.AggregateFunction = AggregateFunction.None
            End If

            ' Edit types are reapplied to the grid after the aggregate changes and before the
            ' layout is saved.
            Me.SetGridExEditTypes(usrGridExGeneric.GridEX)

            ' The layout is persisted so the new aggregate setting is kept with the saved grid
            ' layout.
            Me.LayoutSaveGridEx()

            ' The total row is switched on after every toggle, including when the aggregate was
            ' just reset to None.
            Me.usrGridExGeneric.GridEX.TotalRow = InheritableBoolean.True

        Catch ex As Exception
            ' Errors are logged under the method name and not rethrown, so a failed toggle leaves
            ' the column in whatever state it reached before the exception.
            Gallanex.Common.Utilities.LogError.Write(ex, "ShowTotal")
        End Try
    End Sub

#Region "Lookup Conversion"

    ''' <summary>
    ''' Copies an Act lookup's criteria into the grid's filter row. Each criterion's value is set on
    ''' the matching column and its operator is mapped to a GridEX ConditionOperator. Returns True
    ''' once all criteria are processed, and False if an exception was caught and logged.
    ''' </summary>
    Private Function ConvertContactLookupToFilterRow(ByVal currentCriteria() As Act.Framework.Lookups.Criteria) As Boolean
        Try
            Dim gridExcell As Janus.Windows.GridEX.GridEXCell
            Me.usrGridExGeneric.GridEX.Row = -2

            'Clear any previous criteria set
            For Each gridExcell In usrGridExGeneric.GridEX.FilterRow.Cells
                ' Only visible columns have their filter value cleared. Hidden columns keep any
                ' value they already held until a criterion below matches them.
                If gridExcell.Column.Visible Then
                    Me.usrGridExGeneric.GridEX.SetValue(gridExcell.Column, Nothing)
                End If
            Next

            'Add all columns to display in GridEX
            Me.LayoutAddColumnsFieldDescriptors()

            ' Every criterion is compared with every filter cell. If two criteria match the same
            ' column, the later one's value and comparison win.
            For Criteria As Integer = 0 To currentCriteria.Length() - 1
                For Each filterCell As Janus.Windows.GridEX.GridEXCell In usrGridExGeneric.GridEX.FilterRow.Cells

                    ' Matching is case-insensitive on "<entity display name> <column name>", using
                    ' either the criterion column's DisplayName or its AliasName. For example,
                    ' with EntityDisplayName "Contact" and a criterion column named "City", the
                    ' cell whose DataMember upper-cases to "CONTACT CITY" matches. Because Or is
                    ' not short-circuiting, both comparisons are always evaluated.
                    If filterCell.Column.DataMember.ToUpper = Me.EntityDisplayName.ToUpper + " " + currentCriteria(Criteria).Column.DisplayName.ToUpper Or filterCell.Column.DataMember.ToUpper = Me.EntityDisplayName.ToUpper + " " + currentCriteria(Criteria).Column.Column.AliasName.ToUpper Then
                        ' A matched column is made visible so the applied filter can be seen, even
                        ' if it was hidden before.
                        filterCell.Column.Visible = True
                        ' The raw criterion value is set first. The date-style cases further down
                        ' overwrite it with a prefixed form.
                        Me.usrGridExGeneric.GridEX.SetValue(filterCell.Column, currentCriteria(Criteria).Value)
                        ' The Act operator's integer value selects a fixed target comparison.
                        ' Several source values share one target: 16 and 5 both map to 2, 100 and
                        ' 101 both map to 15, and 7, 15, 10 and 11 all map to 3. Operator values
                        ' not listed leave the column's existing FilterRowComparison unchanged.
                        Select Case CInt(currentCriteria(Criteria).Operator)
                            Case 16
                                filterCell.Column.FilterRowComparison = CType(2, Janus.Windows.GridEX.ConditionOperator)
                            Case 9
                                filterCell.Column.FilterRowComparison = CType(6, Janus.Windows.GridEX.ConditionOperator)
                            Case 0
                                filterCell.Column.FilterRowComparison = CType(8, Janus.Windows.GridEX.ConditionOperator)
                            Case 100
                                filterCell.Column.FilterRowComparison = CType(15, Janus.Windows.GridEX.ConditionOperator)
                            Case 14
                                filterCell.Column.FilterRowComparison = CType(9, Janus.Windows.GridEX.ConditionOperator)
                            Case 101
                                filterCell.Column.FilterRowComparison = CType(15, Janus.Windows.GridEX.ConditionOperator)
                            Case 2
                                filterCell.Column.FilterRowComparison = CType(11, Janus.Windows.GridEX.ConditionOperator)
                            Case 3
                                filterCell.Column.FilterRowComparison = CType(0, Janus.Windows.GridEX.ConditionOperator)
                            Case 5
                                filterCell.Column.FilterRowComparison = CType(2, Janus.Windows.GridEX.ConditionOperator)
                            Case 6
                                filterCell.Column.FilterRowComparison = CType(4, Janus.Windows.GridEX.ConditionOperator)
                            Case 7
                                filterCell.Column.FilterRowComparison = CType(3, Janus.Windows.GridEX.ConditionOperator)
                            Case 8
                                filterCell.Column.FilterRowComparison = CType(5, Janus.Windows.GridEX.ConditionOperator)
                            Case 4
                                filterCell.Column.FilterRowComparison = CType(1, Janus.Windows.GridEX.ConditionOperator)
                            Case 15
                                filterCell.Column.FilterRowComparison = CType(3, Janus.Windows.GridEX.ConditionOperator)
                            Case 10
                                filterCell.Column.FilterRowComparison = CType(3, Janus.Windows.GridEX.ConditionOperator)
                            Case 11
                                filterCell.Column.FilterRowComparison = CType(3, Janus.Windows.GridEX.ConditionOperator)
                            Case 1
                                filterCell.Column.FilterRowComparison = CType(10, Janus.Windows.GridEX.ConditionOperator)
                            Case 17
                                ' Cases 17, 18 and 19 all use comparison 8 but replace the filter
                                ' value with the criterion value prefixed by "m", "d" or "y"
                                ' respectively. Value.ToString() means a Nothing value would raise
                                ' an exception and end the whole conversion with False.
                                filterCell.Column.FilterRowComparison = CType(8, Janus.Windows.GridEX.ConditionOperator)
                                usrGridExGeneric.GridEX.SetValue(filterCell.Column, "m" + currentCriteria(Criteria).Value.ToString())
                            Case 18
                                filterCell.Column.FilterRowComparison = CType(8, Janus.Windows.GridEX.ConditionOperator)
                                usrGridExGeneric.GridEX.SetValue(filterCell.Column, "d" + currentCriteria(Criteria).Value.ToString())
                            Case 19
                                filterCell.Column.FilterRowComparison = CType(8, Janus.Windows.GridEX.ConditionOperator)
                                usrGridExGeneric.GridEX.SetValue(filterCell.Column, "y" + currentCriteria(Criteria).Value.ToString())
                            ' For operators 12 and 13 the value set above stays in the cell, but
                            ' the column's comparison is left as it was.
                            Case 12
                                'This criteria option is not supported in GridEx.
                            Case 13
                                'This criteria option is not supported in GridEx.
                        End Select
                    End If
                Next
            Next
            Return True
        Catch ex As Exception
            'Catch exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ConvertContactLookupToFilterRow")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Builds a SQL WHERE fragment from the host's current contact query, choosing a strategy by
    ''' the runtime type of that query. Host types other than None and ACT match no case and reach
    ''' the final Return String.Empty. Errors are logged under the label
    ''' "SQLWhereStringfromACTContactQuery" rather than this method's name.
    ''' </summary>
    Private Function ConvertContactLookupToString() As String
        Try
            Select Case Me.HostApplicationType
                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.None
                    Return String.Empty
                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.ACT
                    Dim whereString As String = String.Empty
                    If Me.HostApplication.ApplicationState.CurrentContactQuery IsNot Nothing Then
                        If TypeOf Me.HostApplication.ApplicationState.CurrentContactQuery Is Act.UI.UILookupManager.SimpleContactQuery Then
                            If TypeOf Me.ParentForm Is frmEntityPicker Then
                                ' Inside the entity picker, SelectFrom = 0 discards the host's
                                ' simple query so that no contact restriction is produced.
                                If CType(Me.ParentForm, frmEntityPicker).SelectFrom = 0 Then
                                    whereString = String.Empty
                                Else
                                    Select Case CInt(CType(Me.HostApplication.ApplicationState.CurrentContactQuery, Act.UI.UILookupManager.SimpleContactQuery).QueryType)
                                        ' Query types 1, 3 and 4 expand the current contact list
                                        ' into OR-joined ID tests; any other simple query type
                                        ' yields no restriction. For contacts A and B the result
                                        ' is " [CONTACT].[CONTACTID] =  'A'  OR
                                        ' [CONTACT].[CONTACTID] =  'B' ". An empty list also gives
                                        ' String.Empty.
                                        Case 1, 3, 4
                                            For Each listContact As Act.Framework.Contacts.Contact In Me.HostApplication.ApplicationState.CurrentContactList
                                                whereString = whereString + IIf(whereString = String.Empty, "", " OR ") + " [CONTACT].[CONTACTID] =  '" + listContact.ID.ToString() + "' "
                                            Next
                                        Case Else
                                            whereString = String.Empty
                                    End Select
                                End If
                            Else
                                ' Outside a frmEntityPicker parent, the same query-type expansion
                                ' is applied, with no SelectFrom check.
                                Select Case CInt(CType(Me.HostApplication.ApplicationState.CurrentContactQuery, Act.UI.UILookupManager.SimpleContactQuery).QueryType)
                                    Case 1, 3, 4
                                        For Each listContact As Act.Framework.Contacts.Contact In Me.HostApplication.ApplicationState.CurrentContactList
                                            whereString = whereString + IIf(whereString = String.Empty, "", " OR ") + " [CONTACT].[CONTACTID] =  '" + listContact.ID.ToString() + "' "
                                        Next
                                    Case Else
                                        whereString = String.Empty
                                End Select
                            End If
                        ElseIf TypeOf Me.HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Lookups.ContactActivityLookup Then
                            ' For an activity lookup, whereString is not assigned, so this branch
                            ' returns String.Empty.
                            Dim activityQueryType As Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType = CType(Me.HostApplication.ApplicationState.CurrentContactQuery, Act.UI.UILookupManager.SimpleContactQuery).QueryType
                        ElseIf TypeOf Me.HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Lookups.SelectedContactQuery Then
                            ' An explicit selection always expands the current contact list into
                            ' ID tests, with no query-type check.
                            For Each listContact As Act.Framework.Contacts.Contact In Me.HostApplication.ApplicationState.CurrentContactList
                                whereString = whereString + IIf(whereString = String.Empty, "", " OR ") + " [CONTACT].[CONTACTID] =  '" + listContact.ID.ToString() + "' "
                            Next
                        ElseIf TypeOf Me.HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Groups.Group Then
                            ' In ANSI mode only the GROUP_CONTACT condition is emitted. Otherwise
                            ' the CONTACT-to-GROUP_CONTACT join is written into the WHERE clause
                            ' itself. The company and opportunity branches below follow the same
                            ' two-form pattern with their own link tables.
                            If Me.EntitySQLMode = Gallanex.Common.Utilities.GallanexEnumorators.EntitySQLStandard.ANSI Then
                                whereString = " (GROUP_CONTACT.GROUPID = '" + CType(Me.HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Groups.Group).ID.ToString() + "')"
                            Else
                                whereString = " CONTACT.CONTACTID = GROUP_CONTACT.CONTACTID AND (GROUP_CONTACT.GROUPID = '" + CType(Me.HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Groups.Group).ID.ToString() + "')"
                            End If
                        ElseIf TypeOf Me.HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Companies.Company Then
                            If Me.EntitySQLMode = Gallanex.Common.Utilities.GallanexEnumorators.EntitySQLStandard.ANSI Then
                                whereString = "(COMPANY_CONTACT.COMPANYID = '" + CType(Me.HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Companies.Company).ID.ToString() + "')"
                            Else
                                whereString = " CONTACT.CONTACTID = COMPANY_CONTACT.CONTACTID AND (COMPANY_CONTACT.COMPANYID = '" + CType(Me.HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Companies.Company).ID.ToString() + "')"
                            End If
                        ElseIf TypeOf Me.HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Opportunities.Opportunity Then
                            If Me.EntitySQLMode = Gallanex.Common.Utilities.GallanexEnumorators.EntitySQLStandard.ANSI Then
                                whereString = " (CONTACT_OPPORTUNITY.OPPORTUNITYID = '" + CType(Me.HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Opportunities.Opportunity).ID.ToString() + "')"
                            Else
                                whereString = " CONTACT.CONTACTID = CONTACT_OPPORTUNITY.CONTACTID AND (CONTACT_OPPORTUNITY.OPPORTUNITYID = '" + CType(Me.HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Opportunities.Opportunity).ID.ToString() + "')"
                            End If
                        Else
                            ' Reaching this branch clears IsCurrentContactQueryAllContacts before
                            ' the query is treated as a criteria lookup.
                            Me.IsCurrentContactQueryAllContacts = False
                            Dim selectAll As Boolean = False
                            ' The select-all shortcut needs both the picker view mode and an
                            ' actual frmEntityPicker parent with SelectFrom = 0. If either is
                            ' missing, the criteria path is taken.
                            If Me.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.EntityPicker Then
                                If TypeOf Me.ParentForm Is frmEntityPicker Then
                                    selectAll = CType(Me.ParentForm, frmEntityPicker).SelectFrom = 0
                                End If
                            End If
                            If selectAll Then
                                whereString = String.Empty
                            Else
                                ' CType throws if the query is not a ContactLookup. The Catch then
                                ' logs the error and the method returns String.Empty.
                                Dim lookupQuery As Act.Framework.Lookups.ContactLookup = CType(Me.HostApplication.ApplicationState.CurrentContactQuery, Act.Framework.Lookups.ContactLookup)
                                If lookupQuery IsNot Nothing Then
                                    Dim lookupCriteria() As Act.Framework.Lookups.Criteria = lookupQuery.GetLookupCriteria()
                                    Dim hasCustomEntity As Boolean = False
                                    ' Any criterion whose column table display name matches a
                                    ' custom sub-entity display name (case-insensitive) switches
                                    ' to the Custom converter. Exit For leaves only the inner
                                    ' loop, and once set the flag stays True for the remaining
                                    ' criteria.
                                    For Each criterion As Act.Framework.Lookups.Criteria In lookupCriteria
                                        For Each descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor In Me.HostFramework.CustomEntities.GetCustomSubEntities()
                                            If descriptor.DisplayName.ToUpper = criterion.Column.Table.DisplayName.ToUpper Then
                                                hasCustomEntity = True
                                                Exit For
                                            End If
                                        Next
                                    Next
                                    If Not hasCustomEntity Then
                                        whereString = Me.ConvertACTCriteriatoSQLWhereString(lookupCriteria)
                                    Else
                                        whereString = Me.ConvertACTCriteriatoSQLWhereStringCustom(lookupCriteria)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    Return whereString
            End Select
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SQLWhereStringfromACTContactQuery")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Produces the WHERE fragment for the current group query. A simple group query yields no
    ''' restriction. Otherwise the query is cast to GroupLookup and its criteria are converted.
    ''' Unlike the company version, the result is not wrapped in parentheses.
    ''' </summary>
    Private Function ConvertGroupLookupToString() As String
        Try
            Dim whereString As String = String.Empty
            Select Case Me.HostApplicationType
                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.None
                    Return String.Empty
                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.ACT
                    If Me.HostApplication.ApplicationState.CurrentGroupQuery IsNot Nothing Then
                        If TypeOf Me.HostApplication.ApplicationState.CurrentGroupQuery Is Act.UI.UILookupManager.SimpleGroupQuery Then
                            Return String.Empty
                        End If
                        ' If the query is not a GroupLookup, the cast throws and the Catch logs it
                        ' under "SQLWhereStringfromACTGroupQuery".
                        Dim lookupQuery As Act.Framework.Lookups.GroupLookup = CType(Me.HostApplication.ApplicationState.CurrentGroupQuery, Act.Framework.Lookups.GroupLookup)
                        If lookupQuery IsNot Nothing Then
                            Dim lookupCriteria() As Act.Framework.Lookups.Criteria = lookupQuery.GetLookupCriteria()
                            whereString = Me.ConvertACTCriteriatoSQLWhereString(lookupCriteria)
                        End If
                    End If
            End Select
            Return whereString
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SQLWhereStringfromACTGroupQuery")
        End Try
    End Function

    ''' <summary>
    ''' Produces the WHERE fragment for the current company query. Simple query type 1 expands the
    ''' current company list into OR-joined COMPANYID tests. Other simple types give no restriction,
    ''' and any other query is converted from its lookup criteria.
    ''' </summary>
    Private Function ConvertCompanyLookupToString() As String
        Try
            Dim whereString As String = String.Empty
            Select Case Me.HostApplicationType
                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.None
                    Return String.Empty
                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.ACT
                    If Me.HostApplication.ApplicationState.CurrentCompanyQuery IsNot Nothing Then
                        If TypeOf Me.HostApplication.ApplicationState.CurrentCompanyQuery Is Act.UI.UILookupManager.SimpleCompanyQuery Then
                            Select Case CInt(CType(Me.HostApplication.ApplicationState.CurrentCompanyQuery, Act.UI.UILookupManager.SimpleCompanyQuery).QueryType)
                                Case 1
                                    For Each listCompany As Act.Framework.Companies.Company In Me.HostApplication.ApplicationState.CurrentCompanyList
                                        whereString = whereString + IIf(whereString = String.Empty, "", " OR ") + " [COMPANY].[COMPANYID] =  '" + listCompany.ID.ToString() + "' "
                                    Next
                                Case Else
                                    whereString = String.Empty
                            End Select
                        Else
                            Dim lookupQuery As Act.Framework.Lookups.CompanyLookup = CType(Me.HostApplication.ApplicationState.CurrentCompanyQuery, Act.Framework.Lookups.CompanyLookup)
                            If lookupQuery IsNot Nothing Then
                                Dim lookupCriteria() As Act.Framework.Lookups.Criteria = lookupQuery.GetLookupCriteria()
                                whereString = Me.ConvertACTCriteriatoSQLWhereString(lookupCriteria)
                            End If
                        End If
                    End If
            End Select
            ' A non-empty result is wrapped so the OR list or criteria stay one grouped term. For
            ' example, one company X gives " (  [COMPANY].[COMPANYID] =  'X'  ) ".
            If whereString <> String.Empty Then
                whereString = " ( " + whereString + " ) "
            End If
            Return whereString
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SQLWhereStringfromACTCompanyQuery")
        End Try
    End Function

    ''' <summary>
    ''' Produces the WHERE fragment for the current opportunity query, handling simple queries,
    ''' criteria lookups and explicit selections. Any other query type leaves the result empty.
    ''' </summary>
    Private Function ConvertOpportunityLookupToString() As String
        Try
            Dim whereString As String = String.Empty
            Select Case Me.HostApplicationType
                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.None
                    Return String.Empty
                Case Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.ACT
                    If Me.HostApplication.ApplicationState.CurrentOpportunityQuery IsNot Nothing Then
                        If TypeOf Me.HostApplication.ApplicationState.CurrentOpportunityQuery Is Act.UI.UILookupManager.SimpleOpportunityQuery Then
                            Select Case CInt(CType(Me.HostApplication.ApplicationState.CurrentOpportunityQuery, Act.UI.UILookupManager.SimpleOpportunityQuery).QueryType)
                                Case 1
                                    ' For simple query type 1, the size of the current opportunity
                                    ' list is compared with the count of all opportunities fetched
                                    ' with no sort criteria.
                                    If Me.HostApplication.ApplicationState.CurrentOpportunities.Count = Me.HostFramework.Opportunities.GetOpportunities(CType(Nothing, Act.Shared.Collections.SortCriteria())).Count Then
                                        whereString = String.Empty
                                    End If
                                Case Else
                                    whereString = String.Empty
                            End Select
                        ElseIf TypeOf Me.HostApplication.ApplicationState.CurrentOpportunityQuery Is Act.Framework.Lookups.OpportunityLookup Then
                            Dim lookupQuery As Act.Framework.Lookups.OpportunityLookup = CType(Me.HostApplication.ApplicationState.CurrentOpportunityQuery, Act.Framework.Lookups.OpportunityLookup)
                            If lookupQuery IsNot Nothing Then
                                Dim lookupCriteria() As Act.Framework.Lookups.Criteria = lookupQuery.GetLookupCriteria()
                                whereString = Me.ConvertACTCriteriatoSQLWhereString(lookupCriteria)
                            End If
                        ElseIf TypeOf Me.HostApplication.ApplicationState.CurrentOpportunityQuery Is Act.Framework.Lookups.SelectedOpportunityQuery Then
                            ' Each selected opportunity adds a " [OPPORTUNITY].[OPPORTUNITYID] =
                            ' '<id>' " term joined by OR. An empty selection yields String.Empty.
                            For Each listOpportunity As Act.Framework.Opportunities.Opportunity In Me.HostApplication.ApplicationState.CurrentOpportunities
                                whereString = whereString + IIf(whereString = String.Empty, "", " OR ") + " [OPPORTUNITY].[OPPORTUNITYID] =  '" + listOpportunity.ID.ToString() + "' "
                            Next
                        End If
                    End If
            End Select
            Return whereString
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SQLWhereStringfromACTOpportunityQuery")
        End Try
        ' Reached only after a caught and logged exception, so failures return String.Empty here.
        Return String.Empty
    End Function

#End Region

#End Region

End Class
