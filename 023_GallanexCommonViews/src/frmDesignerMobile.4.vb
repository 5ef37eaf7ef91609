' Builds the column-selection side of the mobile designer form. It trims the grid's root table
' down to visible, table-qualified columns and ticks the entity checkboxes for the tables those
' columns come from. It then enables or hides selectors according to the host table, fills the
' entity captions and the parent-entity combo, and lists the saved column-set layouts with the
' current one preselected. InitilizeColumns fixes the call order and adds the CheckedChanged
' handlers last. Each step logs its own errors instead of throwing them.
#Region " Imports "

Imports System.ComponentModel

Imports Gallanex.Common.UI
Imports Act.Framework
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomigationClasses
Imports System.Text.RegularExpressions
Imports Gallanex.Common.UI.Gridex
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Reporting
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes.ACTData
Imports Act.Framework.CustomEntities
Imports Janus.Windows.EditControls

#End Region

Partial Public Class frmDesignerMobile
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Declarations "

#End Region

#Region " Private Columns "
    ''' <summary>
    ''' Reads each column's DataMember as "TABLE FIELD", split at the first space, so a visible
    ''' column bound to "CONTACT PHONE" yields TableCheck "CONTACT" and ticks the contact checkbox.
    ''' Columns that are hidden, or have no table prefix, are collected for removal.
    ''' </summary>
    Private Sub UpdateTableSelection()
        Try
            Dim lstRemoveColumns As New ArrayList
            Dim lstContractedGroup As New ArrayList

            Dim GridExColumn As Janus.Windows.GridEX.GridEXColumn
            For Each GridExColumn In Me.GridEx.RootTable.Columns
                ' A hidden column is kept only when its DataMember equals "<ENTITY> <ENTITY>ID"
                ' ignoring case; for EntityName "Invoice" that is "INVOICE INVOICEID". Every other
                ' hidden column is queued for removal.
                If GridExColumn.Visible = False And GridExColumn.DataMember.ToUpper <> EntityName.ToUpper & " " & EntityName.ToUpper & "ID" Then
                    lstRemoveColumns.Add(GridExColumn.Key)
                ElseIf GridExColumn.Visible = True Then
                    ' A visible column with no space in its DataMember has no table prefix, so it
                    ' goes to the removal list as well.
                    If GridExColumn.DataMember.ToUpper.IndexOf(" ") > -1 Then
                        Dim TableCheck As String = GridExColumn.DataMember.Substring(0, GridExColumn.DataMember.ToUpper.IndexOf(" "))
                        Select Case TableCheck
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
                                ' Any prefix not matched above, and not the entity's own table, is
                                ' treated as a parent-table column.
                                If TableCheck.ToUpper <> EntityName.ToUpper Then chkShowParentTableColumns.Checked = True
                        End Select
                    Else
                        lstRemoveColumns.Add(GridExColumn.Key)
                    End If
                End If
            Next

            ' For SECONDARY_CONTACT the collected keys are ignored and no column is removed.
            ' Otherwise removal runs after the loop, because removing while enumerating
            ' RootTable.Columns would change the collection being iterated.
            If EntityName = "SECONDARY_CONTACT" Then
            Else
                For Each strColumnName As String In lstRemoveColumns
                    GridEx.RootTable.Columns.Remove(strColumnName)
                Next
            End If

            ' For the fixed ACT tables, the host's own checkbox is forced on and disabled, and the
            ' parent checkbox, parent combo and data-entry tab are hidden. Attachments, quotes,
            ' orders and business leads instead disable the activity checkbox. Any unlisted table
            ' throws, and the catch below only logs it, so checkbox states set earlier in this
            ' method remain.
            Select Case HostTableName
                Case ACTTableName.ACT_History
                    chkShowContactColumns.Checked = True
                    chkShowContactColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False : chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False
                Case ACTTableName.ACT_Contact
                    chkShowContactColumns.Checked = True
                    chkShowContactColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False : chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False
                Case ACTTableName.ACT_SecondaryContact
                    chkShowContactColumns.Checked = True
                    chkShowContactColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False : chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False
                Case ACTTableName.ACT_Companies
                    chkShowCompanyColumns.Checked = True
                    chkShowCompanyColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False : chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False
                Case ACTTableName.ACT_Groups
                    chkShowGroupColumns.Checked = True
                    chkShowGroupColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False : chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False
                Case ACTTableName.ACT_Opportunities
                    chkShowOpportunityColumns.Checked = True
                    chkShowOpportunityColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False : chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False
                Case ACTTableName.ACT_BusinessLeads
                    chkShowCompanyColumns.Enabled = False
                    chkShowGroupColumns.Enabled = False
                    chkShowOpportunityColumns.Enabled = True : chkShowOpportunityColumns.Checked = False
                    chkShowActivittyColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False : chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False
                Case ACTTableName.TOOLKIT_ATTACHMENTS
                    chkShowActivittyColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False : chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False
                Case ACTTableName.SALES_Quotes
                    chkShowActivittyColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False : chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False
                Case ACTTableName.ACT_Activities
                    chkShowActivittyColumns.Checked = True
                    chkShowParentTableColumns.Enabled = True : chkShowParentTableColumns.Visible = True
                    UiCboDisplayParent.Visible = False
                    ' The parent checkbox is ticked only when the per-database switch preference
                    ' reads exactly "TRUE". Its caption comes from the configured custom table
                    ' name.
                    chkShowParentTableColumns.Checked = IIf(Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE", True, False)
                    chkShowParentTableColumns.Text = Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable")
                    TabDataEntry.PageVisible = False
                Case ACTTableName.CUSTOM_ENTITY
                    ' ParentEntity is a flag set: masking it with each SelectableEntities flag and
                    ' comparing to that flag tells whether the flag is present. With ParentEntity
                    ' = Contacts Or Companies, the contact and company checkboxes are enabled and
                    ' the group and opportunity ones disabled. This case leaves the parent
                    ' controls and data-entry tab as they are.
                    Dim bContactEnabled As Boolean = (EntityManager.ManagedEntity.ParentEntity And (Act.Framework.CustomEntities.SelectableEntities.Contacts)) = (Act.Framework.CustomEntities.SelectableEntities.Contacts)
                    Dim bCompanyEnabled As Boolean = (EntityManager.ManagedEntity.ParentEntity And (Act.Framework.CustomEntities.SelectableEntities.Companies)) = (Act.Framework.CustomEntities.SelectableEntities.Companies)
                    Dim bGroupEnabled As Boolean = (EntityManager.ManagedEntity.ParentEntity And (Act.Framework.CustomEntities.SelectableEntities.Groups)) = (Act.Framework.CustomEntities.SelectableEntities.Groups)
                    Dim bOpportunityEnabled As Boolean = (EntityManager.ManagedEntity.ParentEntity And (Act.Framework.CustomEntities.SelectableEntities.Opportunities)) = (Act.Framework.CustomEntities.SelectableEntities.Opportunities)

                    chkShowContactColumns.Enabled = bContactEnabled
                    chkShowCompanyColumns.Enabled = bCompanyEnabled
                    chkShowGroupColumns.Enabled = bGroupEnabled
                    chkShowOpportunityColumns.Enabled = bOpportunityEnabled
                    chkShowActivittyColumns.Enabled = False
                Case ACTTableName.SALES_ORDERS
                    chkShowActivittyColumns.Enabled = False
                    chkShowParentTableColumns.Enabled = False : chkShowParentTableColumns.Visible = False
                    UiCboDisplayParent.Visible = False
                    TabDataEntry.PageVisible = False
                Case ACTTableName.ProjectCustomTables
                    ' Project custom tables disable the whole selector panel instead of individual
                    ' checkboxes.
                    pnlSelectors.Enabled = False
                Case Else
                    Throw New Exception("Customize Columns Error: DatabasesType is not supported. Type=" & HostTableName.ToString)
            End Select

        Catch ex As Exception
            LogError.Write(ex, "ColumnsPopulateFields")
        End Try

    End Sub

    ''' <summary>
    ''' UpdateTableSelection sets checkbox states before any CheckedChanged handler from this method
    ''' is attached, so those programmatic changes do not run the handlers. Changing the order would
    ''' let them fire during setup.
    ''' </summary>
    Private Sub InitilizeColumns()
        Try
            UpdateTableSelection()

            PopulateEntities()
            PopulateListsSQL()
            PopulateColumSets()
            AddHandler chkShowContactColumns.CheckedChanged, AddressOf chkShowContact_CheckedChanged
            AddHandler chkShowCompanyColumns.CheckedChanged, AddressOf chkShowCompany_CheckedChanged
            AddHandler chkShowGroupColumns.CheckedChanged, AddressOf chkShowGroup_CheckedChanged
            ' The opportunity and activity checkboxes share the group checkbox's handler.
            AddHandler chkShowOpportunityColumns.CheckedChanged, AddressOf chkShowGroup_CheckedChanged
            AddHandler chkShowActivittyColumns.CheckedChanged, AddressOf chkShowGroup_CheckedChanged
            AddHandler chkShowParentTableColumns.CheckedChanged, AddressOf chkShowParent_CheckedChanged
        Catch ex As Exception
            LogError.Write(ex, "InitilizeColumns")
        End Try
    End Sub
#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Rebuilds the saved column-set list from layout files and selects the one for the current
    ''' view.
    ''' </summary>
    Private Sub PopulateColumSets()
        Try
            ' The selection handler is detached while the list is cleared, refilled and
            ' preselected, so those changes do not run it. It is added back at the end of the Try.
            RemoveHandler lstColumnSets.SelectedIndexChanged, AddressOf lstColumnSets_SelectedIndexChanged
            Me.lstColumnSets.Items.Clear()

            Dim strPreferencePath As String = String.Empty
            ' With shared preferences on, layouts come from the shared folder. Otherwise they come
            ' from this entity's local preference folder.
            If Preferences.SharedPreferences Then
                strPreferencePath = PreferencesEntity.PreferenceFolderShared
            Else
                strPreferencePath = Preferences.PreferenceFolderLocal(Me.EntityName)
            End If

            Dim Dir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(strPreferencePath)

            Dim FileInfo As System.IO.FileInfo

            ' Each layout file becomes one item named without its extension, with image index 0;
            ' "Sales.layout" shows as "Sales".
            For Each FileInfo In Dir.GetFiles("*.layout")
                lstColumnSets.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(Computer.JustFileNameNoExt(FileInfo.Name), 0))
            Next

            Dim strProposedLayoutFileName As String = String.Empty
            ' Maps the view mode to the layout key passed to CurrentGridExLayoutFileName. For
            ' carry-over objects the tab mode picks the key, and unknown tab modes fall back to
            ' "GroupsView". Component uses "Component", and every other mode uses "ListView".
            Select Case EntityViewMode
                Case GallanexEnumorators.EntityViewMode.CarryOverObject
                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.EntityCompanyList
                            strProposedLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView")
                        Case GallanexEnumorators.EntityTabMode.EntityContactList
                            strProposedLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView")
                        Case GallanexEnumorators.EntityTabMode.EntityGroupList
                            strProposedLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
                        Case GallanexEnumorators.EntityTabMode.EntityOpportunityList
                            strProposedLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView")
                        Case Else
                            strProposedLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
                    End Select
                Case GallanexEnumorators.EntityViewMode.Component
                    strProposedLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "Component")
                Case GallanexEnumorators.EntityViewMode.ComponentList
                    strProposedLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                Case GallanexEnumorators.EntityViewMode.ComponentSideBar
                    strProposedLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                Case Else
                    strProposedLayoutFileName = Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
            End Select

            Dim writer As DevExpress.XtraEditors.Controls.ImageListBoxItem

            ' Matches the proposed file name without extension against item values, ignoring case,
            ' and selects the first hit. With no match, nothing is selected.
            For Each writer In Me.lstColumnSets.Items
                If Computer.JustFileNameNoExt(strProposedLayoutFileName).ToUpper = writer.Value.ToString.ToUpper Then
                    lstColumnSets.SelectedItem = writer
                    Exit For
                End If
            Next

            AddHandler lstColumnSets.SelectedIndexChanged, AddressOf lstColumnSets_SelectedIndexChanged
        Catch ex As Exception
            LogError.Write(ex, "PopulateColumSets")
        End Try

    End Sub

    Private Sub PopulateEntities()
        Try
            ' Checkbox captions are replaced with the renamed entity labels only when
            ' RenameViewsSwitch is exactly "TRUE"; otherwise the designer captions remain.
            If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                chkShowContactColumns.Text = Preferences.GetValue("ACT.Entity.Contact.Text")
                chkShowCompanyColumns.Text = Preferences.GetValue("ACT.Entity.Company.Text")
                chkShowGroupColumns.Text = Preferences.GetValue("ACT.Entity.Group.Text")
                chkShowOpportunityColumns.Text = Preferences.GetValue("ACT.Entity.Opportunity.Text")
            End If

            ' Existing items are cleared before the combo is bound to the custom sub-entity list,
            ' which is shown by its "Displayname" member.
            Me.UiCboDisplayParent.Items.Clear()
            Me.UiCboDisplayParent.DataSource = Classes.CustomSubEntity.GetCustomSubEntities(HostFramework, False, True)
            Me.UiCboDisplayParent.DisplayMember = "Displayname"

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateEntities")
        End Try
    End Sub

#End Region


End Class
