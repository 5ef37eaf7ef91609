' Sets up the column-selection side of the designer form. InitilizeColumns first runs
' UpdateTableSelection to match the table checkboxes and grid columns to what the grid already
' shows, then fills the entity captions and parent combo, calls PopulateListsSQL, loads the saved
' layout sets, and only then attaches the CheckedChanged handlers. UpdateTableSelection reads each
' GridEx column's DataMember as "TABLE FIELD", removes hidden or unprefixed columns, and locks or
' hides controls according to HostTableName. PopulateColumSets lists the .layout files from the
' shared or local preference folder and preselects the one preferences mark as current. Each
' method catches and logs its own exceptions instead of rethrowing.
Imports Act.Framework

Imports System.Data.Sql
Imports Janus.Windows.GridEX
Imports Act.Framework.CustomEntities
Imports Act.Shared

Imports Gallanex.Common.Utilities

Imports Gallanex.Common.Toolkit.ToolkitEnumorators

Imports Gallanex.Common.Utilities.GallanexEnumorators

Imports Gallanex.Common.ImportEngine
Imports Act.Framework.CustomEntities.CustomSubEntityManager
Imports DevExpress.XtraReports.UI
Imports Gallanex.Common.Classes.ACTData

Partial Public Class frmDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Declarations "

#End Region


    'Gridex Columns
    Private Sub UpdateTableSelection()
        Try
            'Make sure hidden columns all are checked.
            'mark removed cols
            Dim ArrCols As New ArrayList
            Dim ArrNewCols As New ArrayList
            For Each col As Janus.Windows.GridEX.GridEXColumn In GridEx.RootTable.Columns
                ' A hidden column is queued for removal unless its DataMember is the entity's own
                ' ID column, which takes the form "ENTITY ENTITYID" built from EntityName. Removal
                ' is deferred to the second loop because the collection being enumerated cannot be
                ' changed inside this For Each.
                If col.Visible = False And col.DataMember.ToUpper <> EntityName.ToUpper & " " & EntityName.ToUpper & "ID" Then
                    'Track This Column as needing to be removed once the grid is rebound
                    ArrCols.Add(col.Key)
                Else
                    ' A DataMember containing a space is read as table name, space, field name.
                    ' Only the text before the first space is kept as the table prefix, so
                    ' "CONTACT FIRSTNAME" gives "CONTACT" and ticks the contact checkbox.
                    If col.DataMember.ToUpper.IndexOf(" ") > -1 Then
                        Dim sTableName As String = col.DataMember.Substring(0, col.DataMember.ToUpper.IndexOf(" "))
                        ' The prefix is matched against upper-case table names. Activity columns
                        ' can carry either the ACTIVITY or the TOOLKITEXTENDED_ACTV prefix, and
                        ' both tick the same activity checkbox.
                        Select Case sTableName
                            Case "CONTACT"
                                chkShowContactColumns.Checked = True
                            Case "COMPANY"
                                chkShowCompanyColumns.Checked = True
                            Case "GROUP"
                                chkShowGroupColumns.Checked = True
                            Case "OPPORTUNITY"
                                chkShowOpportunityColumns.Checked = True
                            Case "ACTIVITY", "TOOLKITEXTENDED_ACTV"
                                chkShowActivittyColumns.Checked = True
                            Case Else
                                ' Any other prefix that differs from the current entity is treated
                                ' as a parent table, so a visible column from that table turns on
                                ' the parent-table checkbox.
                                If sTableName.ToUpper <> EntityName.ToUpper Then
                                    chkShowParentTableColumns.Checked = True
                                End If

                        End Select
                    Else
                        'You need to add tis column back in as it is a default field.
                        ArrCols.Add(col.Key)
                    End If
                End If
            Next
            ' For SECONDARY_CONTACT the method stops here, so queued columns stay in the grid and
            ' none of the host-table control locking below is applied.
            If EntityName = "SECONDARY_CONTACT" Then Exit Sub   'No columns can be added or removed from this entity directly. Columns are added as if they were part of the primary contact entity.
            ' Removal is by column key, the same value collected in ArrCols above.
            For Each ColName As String In ArrCols
                GridEx.RootTable.Columns.Remove(ColName)
            Next

            ' The host table decides which checkboxes are fixed. Where the host's own table is
            ' named, its checkbox is forced on and disabled so its columns cannot be turned off.
            ' Most branches also hide the parent-table checkbox, the parent combo and the
            ' data-entry tab.
            Select Case HostTableName
                Case ACTTableName.Contact
                    chkShowContactColumns.Checked = True
                    chkShowContactColumns.Enabled = False
                    chkShowCompanyColumns.Enabled = False
                    chkShowGroupColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False
                Case ACTTableName.ContactCompany
                    chkShowContactColumns.Checked = True
                    chkShowContactColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False
                Case ACTTableName.ContactOpportunity
                    chkShowContactColumns.Checked = True
                    chkShowContactColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False

                Case ACTTableName.Company
                    chkShowCompanyColumns.Checked = True
                    chkShowCompanyColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False

                Case ACTTableName.Group
                    chkShowGroupColumns.Checked = True
                    chkShowGroupColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False

                Case ACTTableName.Opportunity
                    chkShowOpportunityColumns.Checked = True
                    chkShowOpportunityColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False


                ' For the opportunity-group host, only the opportunity checkbox stays usable, and
                ' it starts unchecked. Company, group, activity and parent-table columns are all
                ' disabled.
                Case ACTTableName.OpportunityGroup


                    chkShowCompanyColumns.Enabled = False 'Can Never Show
                    chkShowGroupColumns.Enabled = False 'can Never Show
                    chkShowOpportunityColumns.Enabled = True 'can always Show
                    chkShowOpportunityColumns.Checked = False 'Only want to show linked columns- Other Columns can not be changed from this view
                    chkShowActivittyColumns.Enabled = False 'Can Never Show

                    chkShowParentTableColumns.Enabled = False 'Can Never Show
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False

                Case ACTTableName.Activity
                    chkShowActivittyColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False


                Case ACTTableName.ToolkitExtended_ACTV 'Toolkit - Activity Link
                    chkShowActivittyColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False


                ' For custom entities, the parent-table checkbox is the only visible parent
                ' control. Its tick state comes from the per-database ActivityTracking.Switch
                ' preference, set only when that value is exactly "TRUE". Its caption comes from
                ' the ActivityTracking.CustomTable preference.
                Case ACTTableName.Custom_Entities ' Custom Entities
                    chkShowActivittyColumns.Checked = True
                    chkShowParentTableColumns.Enabled = True
                    chkShowParentTableColumns.Visible = True
                    UiCboDisplayParent.Visible = False
                    chkShowParentTableColumns.Checked = IIf(Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE", True, False)
                    chkShowParentTableColumns.Text = Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable")
                    TabDataEntry.PageVisible = False

                ' Disabling the whole selector panel blocks every table checkbox at once for this
                ' host.
                Case ACTTableName.Prospect_Master
                    'Cannot define columns
                    pnlSelectors.Enabled = False

                Case ACTTableName.CustomSubEntity


                    ' ParentEntity is used as a bit-flag set. Each allow value is True only when
                    ' that entity's bit is present. For example, a sub-entity whose parents
                    ' combine the Contact and Company flags enables only those two checkboxes.
                    Dim AllowContact = ((EntityManager.ManagedEntity.ParentEntity And BasicEntity.Contact) = BasicEntity.Contact)
                    Dim AllowCompany = ((EntityManager.ManagedEntity.ParentEntity And BasicEntity.Company) = BasicEntity.Company)
                    Dim AllowGroups = ((EntityManager.ManagedEntity.ParentEntity And BasicEntity.Groups) = BasicEntity.Groups)
                    Dim AllowOpp = ((EntityManager.ManagedEntity.ParentEntity And BasicEntity.Opportunity) = BasicEntity.Opportunity)

                    chkShowContactColumns.Enabled = AllowContact
                    chkShowCompanyColumns.Enabled = AllowCompany
                    chkShowGroupColumns.Enabled = AllowGroups
                    chkShowOpportunityColumns.Enabled = AllowOpp
                    chkShowActivittyColumns.Enabled = False

                Case GallanexTables.SECONDARY_Contact
                    chkShowActivittyColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False
                    chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False

                Case Else
                    ' An unlisted host table raises an exception that the catch below logs under
                    ' "ColumnsPopulateFields". Any control changes already made in this call stay
                    ' in place.
                    Throw New Exception("Customize Columns Error: DatabasesType is not supported. Type=" & HostTableName.ToString)

            End Select



        Catch ex As Exception
            LogError.Write(ex, "ColumnsPopulateFields")
        End Try
    End Sub
    ''' <summary>
    ''' Entry point for the column tab. The order matters: the checkbox states set by
    ''' UpdateTableSelection are assigned before any CheckedChanged handler is attached, so that
    ''' setup does not fire the handlers added here.
    ''' </summary>
    Private Sub InitilizeColumns()
        Try
            UpdateTableSelection()

            PopulateEntities()

            PopulateListsSQL()
            PopulateColumSets()

            'Add Handlers
            AddHandler chkShowContactColumns.CheckedChanged, AddressOf chkShowContact_CheckedChanged
            AddHandler chkShowCompanyColumns.CheckedChanged, AddressOf chkShowCompany_CheckedChanged
            AddHandler chkShowGroupColumns.CheckedChanged, AddressOf chkShowGroup_CheckedChanged
            ' The opportunity and activity checkboxes are wired to the same handler as the group
            ' checkbox.
            AddHandler chkShowOpportunityColumns.CheckedChanged, AddressOf chkShowGroup_CheckedChanged
            AddHandler chkShowActivittyColumns.CheckedChanged, AddressOf chkShowGroup_CheckedChanged

            AddHandler chkShowParentTableColumns.CheckedChanged, AddressOf chkShowParent_CheckedChanged
        Catch ex As Exception
            ' If any earlier step throws, the AddHandler calls after it are skipped, and the error
            ' is only logged.
            LogError.Write(ex, "InitilizeColumns")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the list of saved column layouts. The selection handler is detached while the list
    ''' is cleared and refilled, so neither the clear nor the programmatic preselection runs
    ''' lstColumnSets_SelectedIndexChanged.
    ''' </summary>
    Private Sub PopulateColumSets()
        Try

            RemoveHandler lstColumnSets.SelectedIndexChanged, AddressOf lstColumnSets_SelectedIndexChanged

            lstColumnSets.Items.Clear()

            Dim stFolder As String = String.Empty
            ' The source folder follows the SharedPreferences setting. It is either the one shared
            ' folder or a local folder chosen per EntityName.
            If Preferences.SharedPreferences Then
                'Get Shared Setting
                stFolder = PreferencesEntity.PreferenceFolderShared
            Else
                'Get Local Setting
                stFolder = Preferences.PreferenceFolderLocal(EntityName)
            End If
            ' Each *.layout file becomes one list item. The item value is the file name without
            ' its extension, shown with image index 0.
            For Each fil As System.IO.FileInfo In (New System.IO.DirectoryInfo(stFolder).GetFiles("*.layout"))
                lstColumnSets.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(JustFileNameNoExt(fil.Name), 0))
            Next fil
            '**** Layout files names
            Dim stDefGridSet As String = String.Empty

            ' Picks which stored preference names the current layout. The PrimaryPrimary view mode
            ' uses a separate preference per tab, and any other tab mode falls back to the
            ' group-view preference. The Component mode uses the component-view preference, and
            ' every other view mode uses the list-view preference.
            Select Case EntityViewMode
                Case EntityViewMode.Toolkit_PrimaryPrimary
                    Select Case EntityTabMode
                        Case EntityTabMode.Company
                            stDefGridSet = Preferences.CurrentGridExLayoutFileName(EntityName,
                                                                                   PrefernceID:=SharedRoutines.Preference.CurrentCompanyView)
                        Case EntityTabMode.Contact
                            stDefGridSet = Preferences.CurrentGridExLayoutFileName(EntityName,
                                                                                   PrefernceID:=SharedRoutines.Preference.CurrentContactView)

                        Case EntityTabMode.Group
                            stDefGridSet = Preferences.CurrentGridExLayoutFileName(EntityName,
                                                                                   PrefernceID:=SharedRoutines.Preference.CurrentGroupView)
                        Case EntityTabMode.Opportunity
                            stDefGridSet = Preferences.CurrentGridExLayoutFileName(EntityName,
                                                                                   PrefernceID:=SharedRoutines.Preference.CurrentOpportunityView)

                        Case Else
                            stDefGridSet = Preferences.CurrentGridExLayoutFileName(EntityName,
                                                                                   PrefernceID:=SharedRoutines.Preference.CurrentGroupView)
                    End Select

                Case EntityViewMode.Toolkit_Component
                    stDefGridSet = Preferences.CurrentGridExLayoutFileName(EntityName,
                                                                           PrefernceID:=SharedRoutines.Preference.CurrentComponentView)

                Case EntityViewMode.Toolkit_Activity
                    stDefGridSet = Preferences.CurrentGridExLayoutFileName(EntityName,
                                                                           PrefernceID:=SharedRoutines.Preference.CurrentListView)

                Case EntityViewMode.Toolkit_OutOfContext_ListNA
                    stDefGridSet = Preferences.CurrentGridExLayoutFileName(EntityName,
                                                                           PrefernceID:=SharedRoutines.Preference.CurrentListView)

                Case Else
                    stDefGridSet = Preferences.CurrentGridExLayoutFileName(EntityName,
                                                                           PrefernceID:=SharedRoutines.Preference.CurrentListView)

            End Select

            ' The current layout name is reduced with JustFileNameNoExt and compared to each item
            ' value in upper case. So a stored "MyView.layout" selects the item "MyView". If
            ' nothing matches, no item is selected.
            For Each sel As DevExpress.XtraEditors.Controls.ImageListBoxItem In lstColumnSets.Items
                If JustFileNameNoExt(stDefGridSet).ToUpper = sel.Value.ToString.ToUpper Then
                    lstColumnSets.SelectedItem = sel
                    Exit For
                End If
            Next sel

            ' The handler is reattached only after the preselection above, so later user clicks
            ' are handled normally.
            AddHandler lstColumnSets.SelectedIndexChanged, AddressOf lstColumnSets_SelectedIndexChanged

        Catch ex As Exception
            LogError.Write(ex, "PopulateColumSets")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the entity captions and the parent-entity combo. It is called by InitilizeColumns
    ''' after UpdateTableSelection has already set the checkboxes.
    ''' </summary>
    Private Sub PopulateEntities()
        Try

            'Customise for ContactView
            If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                chkShowContactColumns.Text = Preferences.GetValue("ACT.Entity.Contact.Text")
                chkShowCompanyColumns.Text = Preferences.GetValue("ACT.Entity.Company.Text")
                chkShowGroupColumns.Text = Preferences.GetValue("ACT.Entity.Group.Text")
                chkShowOpportunityColumns.Text = Preferences.GetValue("ACT.Entity.Opportunity.Text")
            End If

            UiCboDisplayParent.Items.Clear()
            ' The combo is bound to the custom sub-entity collection and shows each item's
            ' Displayname property. Items are cleared first, before the data source is assigned.
            UiCboDisplayParent.DataSource = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntities(HostFramework, False, True)
            UiCboDisplayParent.DisplayMember = "Displayname"

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateEntities")
        End Try
    End Sub
End Class
