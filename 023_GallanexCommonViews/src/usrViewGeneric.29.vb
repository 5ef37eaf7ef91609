' Reloads the data behind the generic entity grid, choosing a loader and a SQL filter from the
' host table, the view mode and the tab mode. In subgrid and side-by-side views, the filter ties
' rows to the record open in the host application (contact, company, group or opportunity). There
' it can be combined with the grid's filter row or the filter editor panel. In other views, only a
' UI filter or a group ID restricts the load. The loaded rows go into the shared oDSEntitySubItems
' field, which gets an empty table when there is nothing to show. The cached SQL fragments are
' cleared first, and the grid position is saved before the load and restored afterwards in the
' non-subgrid views.
Imports Gallanex.Common.ACTFunctions
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Act.Framework.BaseEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Attributes
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports Act.Framework.LookupEntities
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Properties"
#End Region

#Region "DataFunctions"

    ''' <summary>
    ''' Entry point for a grid refresh. The data lands in the oDSEntitySubItems field. On every
    ''' path, including after a logged exception, the returned value is a newly created empty
    ''' DataSet, so callers must read the field rather than the result.
    ''' </summary>
    Private Function UpdateEntityDataSourceDataSet()

        Try
            ' Row and FirstRow are captured before any reload so that the non-subgrid path can put
            ' the user back on the same position afterwards.
            Dim CurrentRow As Integer = usrGridExGeneric.GridEX.Row
            Dim CurrentFirstRow As Integer = usrGridExGeneric.GridEX.FirstRow
            ' Keeps the group-by box visible whenever the root table already has groups, so
            ' existing grouping stays in view after the refresh.
            If usrGridExGeneric.GridEX.RootTable.Groups.Count > 0 Then
                usrGridExGeneric.GridEX.GroupByBoxVisible = True
            End If

            '2013 Jira 48 Boolean that determines if parent groups work (based on query type)
            Dim bWriteParentFK As Boolean = False
            Dim bShowActivityfields As Boolean = False
            Dim bWriteActivityID As Boolean = False


            '*************************************************************************************
            Dim bShowContactfields As Boolean = Me.isACTTableFieldVisible("CONTACT")
            ' Each flag says whether columns of that parent table are shown. The flags are passed
            ' to GetCustomDataSetParent in the non-subgrid default case, and the secondary
            ' parent-filter step can switch them off.
            Dim bShowCompanyfields As Boolean = Me.isACTTableFieldVisible("COMPANY")
            Dim bShowGroupfields As Boolean = Me.isACTTableFieldVisible("GROUP")
            Dim bShowOpportunityfields As Boolean = Me.isACTTableFieldVisible("OPPORTUNITY")

            ' Activity field visibility is looked up only for these four host tables; for any
            ' other host it stays False.
            If HostTableName = ACTTableName.COMPANY Or HostTableName = ACTTableName.CONTACT Or HostTableName = ACTTableName.GROUP Or HostTableName = ACTTableName.OPPORTUNITY Then bShowActivityfields = Me.isACTTableFieldVisible("ACTIVITY")
            '*************************************************************************************

            Dim ParentFKField As String = String.Empty
            ' For secondary tables, ParentTableFieldVisible supplies the parent foreign-key field.
            ' An empty answer means no parent link is written. A non-empty answer also becomes the
            ' starting ParentFKField, which later branches may overwrite.
            If HostTableName = ACTTableName.SECONDARY Then
                ParentFKField = Me.ParentTableFieldVisible(EntityName)
                If ParentFKField = String.Empty Then
                    bWriteParentFK = False
                Else
                    bWriteParentFK = True
                End If

            End If

            ' The cached SQL parts are cleared so that fragments from an earlier load cannot leak
            ' into this one. Within this method, only the BILLINGEVENTS path sets SQLCurrentWhere
            ' again.
            SQLCurrentOrder = String.Empty
            SQLCurrentSelect = String.Empty
            SQLCurrentFrom = String.Empty
            SQLCurrentWhere = String.Empty
            Dim ParentGuid As String = String.Empty
            Dim CompanyGuid As String = String.Empty
            Dim ContactGuid As String = String.Empty

            ' Subgrid and side-by-side views restrict rows to the record currently open in the
            ' host application, chosen by EntityTabMode. Every other view loads by host table with
            ' at most a UI filter.
            If EntityViewMode = GallanexEnumorators.EntityViewMode.SubGrid Or EntityViewMode = GallanexEnumorators.EntityViewMode.usrViewSideBySide Then  'If the view is in Subgrid mode then use the ParentTabContext to get the proper GUID
                Dim ParentTabFK As String = String.Empty
                Dim showfor As String

                Select Case EntityTabMode
                    Case GallanexEnumorators.EntityTabMode.PARENT_TAB_CONTEXT
                        ' Without a current contact, the grid gets a single empty EntityItems
                        ' table instead of data.
                        If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then
                            ContactGuid = HostApplication.ApplicationState.CurrentContact.ID.ToString()
                            CompanyGuid = HostApplication.ApplicationState.CurrentContact.CompanyID.ToString
                            ' The preference key joins the entity name and the enum member name,
                            ' e.g. an entity Projects in context mode reads
                            ' Projects.PARENT_TAB_CONTEXT.Filter.showfor. The values Company and
                            ' Contact and Company each pick their own link tables; any other
                            ' value, including the Contact default, uses the contact link.
                            showfor = PreferencesEntity.GetValue(EntityName & "." & EntityTabMode.ToString & ".Filter.showfor")
                            If showfor = String.Empty Then
                                showfor = "Contact" 'set  the default value when nothing is saved in the preference xml
                            End If

                            Select Case showfor
                                Case "Company"
                                    ' Link-table aliases are cut to 27 characters. For an entity
                                    ' named Customer Service Requests,
                                    ' COMPANY_CUSTOMERSERVICEREQUESTS is 31 long and becomes
                                    ' COMPANY_CUSTOMERSERVICEREQU, while COMPANY_PROJECTS (16) is
                                    ' used as is. The GUID is compared as CHAR(36) text.
                                    If ("COMPANY" & "_" & EntityName.Replace(" ", "")).Length > 27 Then
                                        ParentFKField = " (CONVERT([CHAR](36),[" & ("COMPANY" & "_" & EntityName.Replace(" ", "")).Substring(0, 27) & "].[COMPANYID]) = '" + CompanyGuid + "')"
                                    Else
                                        ParentFKField = " (CONVERT([CHAR](36),[" & "COMPANY_" & EntityName.Replace(" ", "") & "].[COMPANYID]) = '" + CompanyGuid + "')"
                                    End If

                                ' Matches rows linked to the contact's company OR to the contact
                                ' itself. The contact side uses the upper-cased tab mode name as
                                ' alias prefix and as ID column, under the same 27-character rule.
                                Case "Contact and Company"
                                    If ("COMPANY" & "_" & EntityName.Replace(" ", "")).Length > 27 Then
                                        ParentFKField = " (CONVERT([CHAR](36),[" & ("COMPANY" & "_" & EntityName.Replace(" ", "")).Substring(0, 27) & "].[COMPANYID]) = '" + CompanyGuid + "')"
                                        If (EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "")).Length > 27 Then
                                            ParentFKField += " OR  (CONVERT([CHAR](36),[" & (EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "")).Substring(0, 27) & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" + ContactGuid + "')"
                                        Else
                                            ParentFKField += " OR  (CONVERT([CHAR](36),[" & EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "") & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" + ContactGuid + "')"
                                        End If
                                    Else
                                        ParentFKField = " (CONVERT([CHAR](36),[" & "COMPANY_" & EntityName.Replace(" ", "") & "].[COMPANYID]) = '" + CompanyGuid + "')"
                                        ParentFKField += " OR  (CONVERT([CHAR](36),[" & EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "") & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" + ContactGuid + "')"
                                    End If


                                Case Else

                                    ' For these four membership-style views, no contact clause is
                                    ' built, so ParentFKField keeps what it held before: empty, or
                                    ' the secondary parent field.
                                    If EntityDisplayName.ToUpper = "Group_Membership".ToUpper Then
                                        'ignore this filtering
                                    ElseIf EntityDisplayName.ToUpper = "Company_Membership".ToUpper Then
                                        'ignore this filtering
                                    ElseIf EntityDisplayName.ToUpper = "Contact_Company".ToUpper Then
                                        'ignore this filtering
                                    ElseIf EntityDisplayName.ToUpper = "Contact_Groups".ToUpper Then
                                        'ignore this filtering
                                    Else
                                        ' Default choice: match the current contact's ID in the
                                        ' link table aliased by tab mode name plus entity name.
                                        If (EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "")).Length > 27 Then
                                            ParentFKField = " (CONVERT([CHAR](36),[" & (EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "")).Substring(0, 27) & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" + ContactGuid + "')"
                                        Else
                                            ParentFKField = " (CONVERT([CHAR](36),[" & EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "") & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" + ContactGuid + "')"
                                        End If
                                    End If
                            End Select

                            ' The clause starts from the tab-context clause. An active filter row
                            ' (FilterMode not None) takes precedence over a visible filter panel,
                            ' and either one replaces the clause with the UI filter. The loaders
                            ' below then join that filter to ParentFKField.
                            Dim pSQLWhereTabContex As String = ""

                            pSQLWhereTabContex = Me.SQLWhereStringfromUI(ParentFKField)
                            Dim UIFilterIsInRowMode As Boolean = CBool(Not usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.None)
                            ' The top-panel filter counts only while uiPanelFilter is visible.
                            Dim UIFilterIsInTopPanelMode As Boolean = uiPanelFilter.Visible
                            If UIFilterIsInRowMode Then
                                pSQLWhereTabContex = Me.SQLWhereStringfromUI(ConvertFilterRowToString(usrGridExGeneric.GridEX))
                            ElseIf UIFilterIsInTopPanelMode Then
                                pSQLWhereTabContex = Me.SQLWhereStringfromUI(ConvertFilterConditionToString(FilterEditorJanus.FilterCondition, True))
                            End If

                            ' Most loaders get the UI filter, then " and ", then ParentFKField;
                            ' the joiner is left out when the UI part is empty. For example, an
                            ' empty UI filter with a contact clause passes just the contact
                            ' clause.
                            Select Case HostTableName
                                Case ACTTableName.ACTIVITY
                                    oDSEntitySubItems = GetCustomDataSetActivities(pSQLWhereTabContex & IIf(pSQLWhereTabContex.Length = 0, "", " and ") & ParentFKField)
                                Case ACTTableName.OPPORTUNITY
                                    oDSEntitySubItems = GetCustomDataSetUnifiedOpp(pSQLWhereTabContex & IIf(pSQLWhereTabContex.Length = 0, "", " and ") & ParentFKField)
                                Case ACTTableName.TASKS
                                    oDSEntitySubItems = GetCustomDataSetUnifiedContacts(pSQLWhereTabContex & IIf(pSQLWhereTabContex.Length = 0, "", " and ") & ParentFKField)
                                Case ACTTableName.HISTORY
                                    oDSEntitySubItems = GetCustomDataSetUnifiedContacts(pSQLWhereTabContex & IIf(pSQLWhereTabContex.Length = 0, "", " and ") & ParentFKField)
                                Case ACTTableName.DOCUMENT
                                    ' Document and secondary-contact loads take only the parent
                                    ' clause and ignore the UI filter.
                                    oDSEntitySubItems = GetCustomDataSetDocuments(ParentFKField)
                                Case ACTTableName.CONTACT
                                    '************************************************************************
                                    'Added these to allow the DocEngine to sue the CONTACT GRIDEX where clauses
                                    ParentFKField = ""
                                    ' For a contact host, the parent clause is emptied and the UI
                                    ' clause is rebuilt from that empty string, so no contact link
                                    ' restricts this load.
                                    pSQLWhereTabContex = Me.SQLWhereStringfromUI(ParentFKField)
                                    oDSEntitySubItems = GetCustomDataSetUnified(pSQLWhereTabContex & IIf(pSQLWhereTabContex.Length = 0, "", " and ") & ParentFKField)
                                Case ACTTableName.SECONDARYCONTACTS
                                    oDSEntitySubItems = GetCustomDataSetUnifiedSecondary(ParentFKField)
                                Case Else
                                    oDSEntitySubItems = GetCustomDataSetUnified(pSQLWhereTabContex & IIf(pSQLWhereTabContex.Length = 0, "", " and ") & ParentFKField)
                                    ' When the UI filter is a contact-name like clause on
                                    ' BILLINGEVENTS, the match is redone in memory so that
                                    ' contacts attached to each billing event also count.
                                    If pSQLWhereTabContex.StartsWith("([CONTACT].[CONTACT] like") Then
                                        If EntityName = "BILLINGEVENTS" Then
                                            ' Extracts the search text by stripping the like
                                            ' wrapper, e.g. ([CONTACT].[CONTACT] like '%smith%')
                                            ' yields smith.
                                            Dim CriteriaStartsWiht As String = pSQLWhereTabContex.Replace("([CONTACT].[CONTACT] like '%", "").Replace("%')", "")
                                            pSQLWhereTabContex = ""
                                            ' The data is reloaded with only the parent clause,
                                            ' giving every billing event of the parent before the
                                            ' name filter is applied in memory.
                                            SQLCurrentWhere = SQLWhereStringfromUI(ParentFKField)

                                            oDSEntitySubItems = GetCustomDataSetUnified(pSQLWhereTabContex & IIf(pSQLWhereTabContex.Length = 0, "", " and ") & ParentFKField)

                                            ' A progress window appears only for more than 100
                                            ' rows, with its maximum set to the row count. Smaller
                                            ' sets are filtered without visible progress.
                                            Using frmProgress As New frmProgressBar
                                                frmProgress.Text = "Filtering on attached contacts"
                                                Dim CanShowProgressFiltering = False
                                                If oDSEntitySubItems.Tables(0).Rows.Count > 100 Then
                                                    frmProgress.ProgressBar1.Maximum = oDSEntitySubItems.Tables(0).Rows.Count
                                                    frmProgress.Visible = True
                                                    frmProgress.TopMost = True
                                                    frmProgress.Show()
                                                    frmProgress.Refresh()
                                                    CanShowProgressFiltering = True
                                                End If
                                                Dim RowCounter As Integer = 0
                                                ' Each row's BILLINGEVENTS BILLINGEVENTSID GUID is
                                                ' looked up, and the first item found supplies the
                                                ' attached contacts.
                                                For Each Row As DataRow In oDSEntitySubItems.Tables(0).Rows
                                                    RowCounter += 1
                                                    Dim coll = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityListByGuids(HostFramework, "BILLINGEVENTS", Nothing, CType(Row("BILLINGEVENTS BILLINGEVENTSID"), System.Guid))
                                                    Dim attachedContacts As ContactList = CType(coll(0), Act.Framework.CustomEntities.CustomSubEntity).GetContacts(Nothing)
                                                    For Each attachedContact As Contact In attachedContacts
                                                        ' Each attached contact's full name is appended to
                                                        ' the CONTACT CONTACT text, comma-separated, so the
                                                        ' search below sees the primary contact and every
                                                        ' attached one.
                                                        Row("CONTACT CONTACT") += ", " & attachedContact.FullName
                                                    Next
                                                    ' Rows whose combined contact text does not contain
                                                    ' the search text, compared ignoring case, are
                                                    ' deleted from the table.
                                                    If Not Row("CONTACT CONTACT").ToString.IndexOf(CriteriaStartsWiht, 0, StringComparison.OrdinalIgnoreCase) >= 0 Then
                                                        Row.Delete()
                                                    End If
                                                    If CanShowProgressFiltering = True Then
                                                        ' Every 20th row the bar is advanced, and DoEvents
                                                        ' lets the window repaint and register a cancel. For
                                                        ' example, at row 40 of 150 the bar shows 40.
                                                        If RowCounter Mod 20 = 0 Then
                                                            frmProgress.ProgressBar1.Value = Math.Min(RowCounter, frmProgress.ProgressBar1.Maximum) ' to refresh the progress bar
                                                            System.Windows.Forms.Application.DoEvents()
                                                        End If
                                                    End If
                                                    ' Cancelling stops the loop, and the remaining rows
                                                    ' stay in the table unfiltered.
                                                    If frmProgress.CancelRequested Then Exit For
                                                Next
                                                frmProgress.Hide()
                                            End Using
                                        End If
                                    End If
                            End Select
                            ' Context mode returns here on both branches, so the secondary
                            ' parent-filter step and the empty-table guarantee at the end never
                            ' run for it.
                            Return New DataSet
                        Else
                            'use new table for blank grid
                            oDSEntitySubItems = New DataSet
                            oDSEntitySubItems.Tables.Add(New DataTable("EntityItems"))
                            Return New DataSet
                        End If

                    ' Company tab: a truncated alias is cut from COMPANY_ plus the entity name,
                    ' otherwise the alias uses the tab mode name. Both forms use the tab mode name
                    ' plus ID as the column.
                    Case GallanexEnumorators.EntityTabMode.PARENT_TAB_COMPANY
                        If Not HostApplication.ApplicationState.CurrentCompany Is Nothing Then

                            ParentGuid = HostApplication.ApplicationState.CurrentCompany.ID.ToString()
                            If ("COMPANY" & "_" & EntityName.Replace(" ", "")).Length > 27 Then
                                ParentFKField = " (CONVERT([CHAR](36),[" & ("COMPANY" & "_" & EntityName.Replace(" ", "")).Substring(0, 27) & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" + ParentGuid + "')"
                            Else
                                ParentFKField = " (CONVERT([CHAR](36),[" & EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "") & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" + ParentGuid + "')"

                                ' History on the company tab instead matches a table aliased by
                                ' the tab mode name alone. This override applies only when the
                                ' alias did not need truncating.
                                If EntityTabMode = GallanexEnumorators.EntityTabMode.PARENT_TAB_COMPANY And HostTableName = ACTTableName.HISTORY Then
                                    Dim UseSecondaryContactFilter As Boolean = False
                                    ParentFKField = " (CONVERT([CHAR](36),[" & EntityTabMode.ToString.ToUpper & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" + ParentGuid + "')"

                                End If


                            End If

                            ' Company tab loads ignore any UI filter and pass only the parent
                            ' clause.
                            Select Case HostTableName
                                Case ACTTableName.ACTIVITY
                                    oDSEntitySubItems = GetCustomDataSetActivities(ParentFKField)
                                Case ACTTableName.OPPORTUNITY
                                    oDSEntitySubItems = GetCustomDataSetOpportunities(ParentFKField)
                                Case ACTTableName.TASKS
                                    oDSEntitySubItems = GetCustomDataSetUnifiedContacts(ParentFKField)
                                Case ACTTableName.HISTORY
                                    oDSEntitySubItems = GetCustomDataSetUnifiedHistory(ParentFKField)
                                Case Else
                                    oDSEntitySubItems = GetCustomDataSetUnified(ParentFKField)
                            End Select
                        Else
                            'use new table for blank grid
                            oDSEntitySubItems = New DataSet
                            oDSEntitySubItems.Tables.Add(New DataTable("EntityItems"))
                            Return New DataSet
                        End If
                    Case GallanexEnumorators.EntityTabMode.PARENT_TAB_GROUP
                        If Not HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                            ParentGuid = HostApplication.ApplicationState.CurrentGroup.ID.ToString()
                            ' Group tab: the alias and the ID column come from the tab mode name,
                            ' with the same 27-character truncation.
                            If (EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "")).Length > 27 Then
                                ParentFKField = " (CONVERT([CHAR](36),[" & (EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "")).Substring(0, 27) & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" + ParentGuid + "')"
                            Else
                                ParentFKField = " (CONVERT([CHAR](36),[" & EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "") & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" + ParentGuid + "')"
                            End If
                            ' Unlike context mode, ParentFKField is appended to the UI filter
                            ' here, so the loaders receive the full clause. With no UI filter
                            ' active, they receive the tab-context clause alone.
                            Dim pSQLWhereTabContex As String = ""
                            pSQLWhereTabContex = Me.SQLWhereStringfromUI(ParentFKField)
                            Dim UIFilterIsInRowMode As Boolean = CBool(Not usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.None)
                            Dim UIFilterIsInTopPanelMode As Boolean = uiPanelFilter.Visible
                            If EntityTabMode = GallanexEnumorators.EntityTabMode.PARENT_TAB_CONTEXT And HostTableName = ACTTableName.HISTORY Then UIFilterIsInRowMode = False
                            If UIFilterIsInRowMode Then
                                pSQLWhereTabContex = Me.SQLWhereStringfromUI(ConvertFilterRowToString(usrGridExGeneric.GridEX))
                                pSQLWhereTabContex &= IIf(pSQLWhereTabContex.Length = 0, "", " and ") & ParentFKField
                            ElseIf UIFilterIsInTopPanelMode Then
                                pSQLWhereTabContex = Me.SQLWhereStringfromUI(ConvertFilterConditionToString(FilterEditorJanus.FilterCondition, True))
                                pSQLWhereTabContex &= IIf(pSQLWhereTabContex.Length = 0, "", " and ") & ParentFKField
                            End If
                            Select Case HostTableName
                                Case ACTTableName.ACTIVITY
                                    oDSEntitySubItems = GetCustomDataSetActivities(pSQLWhereTabContex)
                                Case ACTTableName.OPPORTUNITY
                                    oDSEntitySubItems = GetCustomDataSetOpportunities(pSQLWhereTabContex)
                                Case ACTTableName.TASKS
                                    oDSEntitySubItems = GetCustomDataSetUnifiedOpp(pSQLWhereTabContex)
                                Case ACTTableName.HISTORY
                                    oDSEntitySubItems = GetCustomDataSetUnifiedHistory(pSQLWhereTabContex)
                                Case Else
                                    oDSEntitySubItems = GetCustomDataSetUnified(pSQLWhereTabContex)
                            End Select
                        Else
                            'use new table for blank grid
                            oDSEntitySubItems = New DataSet
                            oDSEntitySubItems.Tables.Add(New DataTable("EntityItems"))
                            Return New DataSet
                        End If

                    ' Opportunity tab: the generic alias is used when truncation is needed.
                    ' Otherwise contact hosts read an alias of the entity name plus _Opportunity,
                    ' and company hosts read COMPANY_OPPORTUNITY.
                    Case GallanexEnumorators.EntityTabMode.PARENT_TAB_OPPORTUNITY
                        If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                            ParentGuid = HostApplication.ApplicationState.CurrentOpportunity.ID.ToString()
                            If (EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "")).Length > 27 Then
                                ParentFKField = " (CONVERT([CHAR](36),[" & (EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "")).Substring(0, 27) & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" + ParentGuid + "')"
                            Else
                                If HostTableName = ACTTableName.CONTACT Then
                                    ParentFKField = " (CONVERT([CHAR](36),[" & EntityName.ToString.ToUpper & "_Opportunity" & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" + ParentGuid + "')"
                                Else
                                    If HostTableName = ACTTableName.COMPANY And EntityTabMode = GallanexEnumorators.EntityTabMode.PARENT_TAB_OPPORTUNITY Then
                                        ParentFKField = " (CONVERT([CHAR](36),[COMPANY_OPPORTUNITY].[OPPORTUNITYID]) = '" + ParentGuid + "')"
                                    Else
                                        ParentFKField = " (CONVERT([CHAR](36),[" & EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "") & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" + ParentGuid + "')"

                                    End If

                                End If
                            End If

                            ' Only the parent clause is used. Activities and documents have their
                            ' own loaders, and every other host goes to the unified loader.
                            If HostTableName = ACTTableName.ACTIVITY Then
                                oDSEntitySubItems = GetCustomDataSetActivities(ParentFKField)
                            ElseIf HostTableName = ACTTableName.DOCUMENT Then
                                oDSEntitySubItems = GetCustomDataSetDocuments(ParentFKField)
                            ElseIf HostTableName = ACTTableName.COMPANY And EntityTabMode = GallanexEnumorators.EntityTabMode.PARENT_TAB_OPPORTUNITY Then
                                oDSEntitySubItems = GetCustomDataSetUnified(ParentFKField)
                            Else
                                oDSEntitySubItems = GetCustomDataSetUnified(ParentFKField)
                            End If

                        Else
                            'use new table for blank grid
                            oDSEntitySubItems = New DataSet
                            oDSEntitySubItems.Tables.Add(New DataTable("EntityItems"))
                            Return New DataSet
                        End If
                    ' The associate tab calls the contacts loader with an empty clause, so no
                    ' parent restriction applies.
                    Case GallanexEnumorators.EntityTabMode.ASSOCIATE_TAB
                        oDSEntitySubItems = GetCustomDataSetUnifiedContacts("")
                End Select

                ' These membership views keep ParentFKField unchanged. For the others, a secondary
                ' host rebuilds it from the rows just loaded.
                If EntityDisplayName.ToUpper = "Group_Membership".ToUpper Then
                    'ignore this block
                ElseIf EntityDisplayName.ToUpper = "Company_Membership".ToUpper Then
                    'ignore this block
                ElseIf EntityDisplayName.ToUpper = "Contact_Groups".ToUpper Then
                    'ignore this block
                ElseIf EntityDisplayName.ToUpper = "Contact_Company".ToUpper Then
                    'ignore this block
                ElseIf EntityDisplayName.ToUpper = "Contact_Contacts".ToUpper Then
                    'ignore this block
                Else
                    ' Collects the entity ID of each loaded row into an OR list, doubling single
                    ' quotes; two rows give ([E].[EID] = 'a') OR ([E].[EID] = 'b'). The counter
                    ' ends the scan after 501 rows.
                    If HostTableName = ACTTableName.SECONDARY Then
                        Dim ParentFilter As String = String.Empty
                        Dim i As Integer = 0
                        If Not oDSEntitySubItems.Tables.Count = 0 Then
                            For Each Row As DataRow In oDSEntitySubItems.Tables(0).Rows
                                If Not Row(EntityName & " " & EntityName & "ID").ToString() = String.Empty Then
                                    ParentFilter += IIf(ParentFilter = String.Empty, "", " OR ") & "([" & EntityName & "].[" & EntityName & "ID] = '" + Row(EntityName & " " & EntityName & "ID").ToString.Replace("'", "''") + "')"
                                End If
                                i = i + 1
                                If i > 500 Then Exit For
                            Next
                        End If
                        ' The list, wrapped in brackets, becomes ParentFKField. With no IDs, the
                        ' parent-table field flags and the write flag are all switched off.
                        If ParentFilter IsNot String.Empty Then
                            ParentFKField = "(" & ParentFilter & ")"
                        Else
                            bShowContactfields = False
                            bShowCompanyfields = False
                            bShowGroupfields = False
                            bShowOpportunityfields = False
                            bWriteParentFK = False
                        End If

                    End If

                End If
            Else

                ' Outside subgrid views, only secondary, history and task hosts take a UI filter.
                ' The filter editor condition is used whenever the filter row is off, whether or
                ' not the panel is visible. Every other host loads with an empty clause.
                Dim WhereClauseKeyValue As String = ""
                If HostTableName = ACTTableName.SECONDARY Or HostTableName = ACTTableName.HISTORY Or HostTableName = ACTTableName.TASKS Then
                    Dim UIFilterIsInRowMode As Boolean = CBool(Not usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.None)
                    If UIFilterIsInRowMode Then
                        WhereClauseKeyValue = Me.SQLWhereStringfromUI(ConvertFilterRowToString(usrGridExGeneric.GridEX))
                    Else
                        WhereClauseKeyValue = Me.SQLWhereStringfromUI(ConvertFilterConditionToString(FilterEditorJanus.FilterCondition, True))
                    End If
                End If
                '*************************************************************************************
                Select Case HostTableName
                    Case ACTTableName.CONTACT
                        oDSEntitySubItems = GetCustomDataSetUnifiedContacts(WhereClauseKeyValue)
                    Case ACTTableName.COMPANY
                        oDSEntitySubItems = GetCustomDataSetCompanies(WhereClauseKeyValue)
                    Case ACTTableName.GROUP
                        oDSEntitySubItems = GetCustomDataSetGroups(WhereClauseKeyValue)
                    Case ACTTableName.OPPORTUNITY
                        oDSEntitySubItems = GetCustomDataSetUnifiedOpp(WhereClauseKeyValue)
                    Case ACTTableName.ACTIVITY
                        oDSEntitySubItems = GetCustomDataSetActivities(WhereClauseKeyValue)
                    Case ACTTableName.TASKS
                        oDSEntitySubItems = GetCustomDataSetUnified(WhereClauseKeyValue)
                    Case ACTTableName.NOTES
                        oDSEntitySubItems = GetCustomDataSetUnified(WhereClauseKeyValue)
                    Case ACTTableName.HISTORY
                        oDSEntitySubItems = GetCustomDataSetUnified(WhereClauseKeyValue)
                    Case ACTTableName.SECONDARY
                        oDSEntitySubItems = GetCustomDataSetUnified(WhereClauseKeyValue)
                    Case ACTTableName.GROUPMEMBERS
                        ' Group members filter on the group ID held in CONTACTGROUPID, with single
                        ' quotes doubled before the value is placed in the clause.
                        WhereClauseKeyValue = " (CONVERT([CHAR](36),[GROUP].[GROUPID]) = '" + Replace(Me.CONTACTGROUPID, "'", "''") + "')"
                        oDSEntitySubItems = GetCustomDataSetGroups(WhereClauseKeyValue)
                    ' Any other host goes through GetCustomDataSetParent with the parent clause
                    ' and the four visibility flags.
                    Case Else
                        'this should go to custom entity and do an unified grid
                        oDSEntitySubItems = GetCustomDataSetParent(String.Empty, ParentFKField, bShowContactfields, bShowCompanyfields, bShowGroupfields, bShowOpportunityfields)

                End Select
                ' Restores the saved position only when it still fits. A saved row 5 with 10 rows
                ' after reload is kept; with 3 rows the grid falls back to row 0.
                If usrGridExGeneric.GridEX.RowCount > CurrentRow And CurrentRow > -1 And Me.usrGridExGeneric.GridEX.RowCount > 0 Then
                    usrGridExGeneric.GridEX.FirstRow = CurrentFirstRow
                    usrGridExGeneric.GridEX.Row = CurrentRow
                Else
                    ' A saved row of -2 sets Row to -3 in either filter mode.
                    If CurrentRow = -2 Then
                        If usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                            usrGridExGeneric.GridEX.Row = -3
                        Else
                            usrGridExGeneric.GridEX.Row = -3
                        End If
                    Else
                        ' An empty grid leaves the position untouched, because there is no row 0
                        ' to select or scroll to.
                        If usrGridExGeneric.GridEX.RowCount <> 0 Then
                            usrGridExGeneric.GridEX.FirstRow = 0
                            usrGridExGeneric.GridEX.Row = 0
                            usrGridExGeneric.GridEX.EnsureVisible(0)
                        End If

                    End If
                End If

            End If 'EntityViewMode = 2 isUNCtrolGrid
            ' Guarantees at least one table, so code that indexes Tables(0) does not fail after a
            ' load that produced none.
            If oDSEntitySubItems.Tables.Count = 0 Then
                oDSEntitySubItems.Tables.Add(New DataTable("EntityItems"))
            End If
        Catch ex As Exception
            ' Errors are logged under the method name and not rethrown. oDSEntitySubItems keeps
            ' whatever it held when the exception occurred.
            LogError.Write(ex, "UpdateEntityDataSourceDataSet")
        End Try
        Return New DataSet
    End Function

#End Region

End Class
