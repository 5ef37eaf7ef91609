' Handles commands from the selector panel of a generic entity view: grouping the list, selecting
' all or none of the entries in a filter grid, refreshing a filter grid, choosing users by team,
' and attaching contacts to the selected rows. The click handlers are shared by several grids and
' branch on the sender's Tag. Most select-all and select-none branches set the isEnabled column on
' every row of a rule DataSet's "Rules" table, save it with its schema to a preference file, and
' rebind the panel from that file where a bind method exists. They then call RefreshList so the
' main list uses the new filters. Refresh branches delete the saved file before rebinding.
Imports System
Imports System.Data
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Drawing.Design
Imports Janus.Windows.UI
Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports Act
Imports Act.Framework
Imports Act.Shared
Imports Act.UI
Imports Act.UI.Contacts
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Selector Handlers - Custom Subentity Definitions"
    'Do grouping of companies in the selector (and remember the state)----
    Private Sub OpenGroupBy()
        ' The preference must equal the exact string "TRUE"; any other value, including "true",
        ' gives False.
        Dim bPullProductFields As Boolean = IIf(PreferencesEntity.GetValue("PullProductFields") = "TRUE", True, False)
        Dim sShowFieldList As String = PreferencesEntity.GetValue("DisplayProductFields").ToString.ToUpper
        Dim GroupByform As Gallanex.Common.GridEx.frmGroupBy
        ' Host application handlers are removed while the modal dialog is open and added back in
        ' both branches below.
        RemoveHostAppplicationHandlers()
        GroupByform = New Gallanex.Common.GridEx.frmGroupBy("TBL_CUSTOM", bPullProductFields, sShowFieldList, EntityName)
        ' Only an OK result reloads the list; cancelling just restores the handlers.
        If GroupByform.ShowDialog(usrGridExGeneric.GridEX, ParentForm) = DialogResult.OK Then
            AddHostAppplicationHandlers()
            RefreshList()
        Else
            AddHostAppplicationHandlers()
        End If
        ' The dialog is disposed explicitly once it has closed.
        GroupByform.Dispose()
    End Sub

    ''' <summary>
    ''' One handler serves several selector grids. The Tag is read late-bound from the Object sender
    ''' and uppercased, and each Case literal is uppercased too, so the Tag's casing does not affect
    ''' the match.
    ''' </summary>
    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectAll.Click
        Dim sTag As String = sender.tag.ToString.ToUpper
        Select Case sTag
            ' Queries and color rules are saved to file names from PreferencesEntity and only
            ' refresh the list, with no panel rebind.
            Case "GridEX_Queries".ToUpper
                For Each aRow As DataRow In oDSQueries.Tables("Rules").Rows
                    aRow("isEnabled") = "TRUE"
                Next
                oDSQueries.WriteXml(PreferencesEntity.QueriesFileName, XmlWriteMode.WriteSchema)
                RefreshList()
            Case "GridEX_ColorRules".ToUpper
                For Each aRow As DataRow In oDSColorsRule.Tables("Rules").Rows
                    aRow("isEnabled") = "TRUE"
                Next
                oDSColorsRule.WriteXml(PreferencesEntity.ColorRulesFileName, XmlWriteMode.WriteSchema)
                RefreshList()
            ' The date range selector has no enabled flags, so Select All does nothing for it.
            Case "GridEX_DateRange".ToUpper
            ' Both Yes/No grids share one DataSet and one preference file.
            Case "GridEX_YesNo".ToUpper, "GridEX_YesNoDetails".ToUpper
                For Each aRow As DataRow In oDSYesNo.Tables("Rules").Rows
                    aRow("isEnabled") = "TRUE"
                Next
                oDSYesNo.WriteXml(Preferences.YesNoFieldsFileName(EntityName), XmlWriteMode.WriteSchema)
                BindAvailYesNoFields(Preferences.YesNoFieldsFileName(EntityName))
                RefreshList()
            Case "GridEX_AvailUsers".ToUpper
                For Each aRow As DataRow In oDSUsers.Tables("Rules").Rows
                    aRow("isEnabled") = "TRUE"
                Next
                oDSUsers.WriteXml(Preferences.AvailUsersFileName(EntityName), XmlWriteMode.WriteSchema)
                BindAvailUsers(Preferences.AvailUsersFileName(EntityName))
                RefreshList()
            Case "GridEX_Custom1".ToUpper
                For Each aRow As DataRow In oDSCustom1.Tables("Rules").Rows
                    aRow("isEnabled") = "TRUE"
                Next
                ' The Custom1 file name depends on the current picklist stored under
                ' "<EntityName>.Filter.CurrentCustom1Picklist"; for EntityName "Orders" the key is
                ' "Orders.Filter.CurrentCustom1Picklist".
                oDSCustom1.WriteXml(Preferences.PanelCustom1FileName(EntityName, PreferencesEntity.GetValue(EntityName & ".Filter." & "CurrentCustom1Picklist")), XmlWriteMode.WriteSchema)
                BindPanelCustom1(Preferences.PanelCustom1FileName(EntityName, PreferencesEntity.GetValue(EntityName & ".Filter." & "CurrentCustom1Picklist")))
                RefreshList()
            Case "GridEX_ShowFor".ToUpper
                For Each aRow As DataRow In oDSShowFor.Tables("Rules").Rows
                    aRow("isEnabled") = "TRUE"
                Next
                oDSShowFor.WriteXml(Preferences.ShowForFileName(EntityName), XmlWriteMode.WriteSchema)
                BindAvailShowFor(Preferences.ShowForFileName(EntityName))
                RefreshList()
            ' Stages has no rule table here, so only the list is refreshed.
            Case "Stages".ToUpper
                RefreshList()
        End Select
    End Sub

    ''' <summary>
    ''' Same as Select All but writes "FALSE". There is no Stages case, so that tag does nothing
    ''' here.
    ''' </summary>
    Private Sub mnuSelectNone_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectNone.Click
        Dim sTag As String = sender.tag.ToString.ToUpper
        Select Case sTag
            Case "GridEX_Queries".ToUpper
                For Each aRow As DataRow In oDSQueries.Tables("Rules").Rows
                    aRow("isEnabled") = "FALSE"
                Next
                oDSQueries.WriteXml(PreferencesEntity.QueriesFileName, XmlWriteMode.WriteSchema)
                RefreshList()
            Case "GridEX_ColorRules".ToUpper
                For Each aRow As DataRow In oDSColorsRule.Tables("Rules").Rows
                    aRow("isEnabled") = "FALSE"
                Next
                oDSColorsRule.WriteXml(PreferencesEntity.ColorRulesFileName, XmlWriteMode.WriteSchema)
                RefreshList()
            Case "GridEX_DateRange".ToUpper
            Case "GridEX_YesNo".ToUpper, "GridEX_YesNoDetails".ToUpper
                For Each aRow As DataRow In oDSYesNo.Tables("Rules").Rows
                    aRow("isEnabled") = "FALSE"
                Next
                oDSYesNo.WriteXml(Preferences.YesNoFieldsFileName(EntityName), XmlWriteMode.WriteSchema)
                BindAvailYesNoFields(Preferences.YesNoFieldsFileName(EntityName))
                RefreshList()
            Case "GridEX_AvailUsers".ToUpper
                For Each aRow As DataRow In oDSUsers.Tables("Rules").Rows
                    aRow("isEnabled") = "FALSE"
                Next
                oDSUsers.WriteXml(Preferences.AvailUsersFileName(EntityName), XmlWriteMode.WriteSchema)
                BindAvailUsers(Preferences.AvailUsersFileName(EntityName))
                RefreshList()
            Case "GridEX_Custom1".ToUpper
                For Each aRow As DataRow In oDSCustom1.Tables("Rules").Rows
                    aRow("isEnabled") = "FALSE"
                Next
                oDSCustom1.WriteXml(Preferences.PanelCustom1FileName(EntityName, PreferencesEntity.GetValue(EntityName & ".Filter." & "CurrentCustom1Picklist")), XmlWriteMode.WriteSchema)
                BindPanelCustom1(Preferences.PanelCustom1FileName(EntityName, PreferencesEntity.GetValue(EntityName & ".Filter." & "CurrentCustom1Picklist")))
                RefreshList()
            Case "GridEX_ShowFor".ToUpper
                For Each aRow As DataRow In oDSShowFor.Tables("Rules").Rows
                    aRow("isEnabled") = "FALSE"
                Next
                oDSShowFor.WriteXml(Preferences.ShowForFileName(EntityName), XmlWriteMode.WriteSchema)
                BindAvailShowFor(Preferences.ShowForFileName(EntityName))
                RefreshList()
        End Select
    End Sub

    ''' <summary>
    ''' What "refresh" does depends on the selector. Queries recount their matches, date ranges
    ''' rebind, and the file-backed selectors discard their saved file and rebind.
    ''' </summary>
    Private Sub mnuSelectorRefresh_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectorRefresh.Click
        Dim sTag As String = sender.tag.ToString.ToUpper
        Select Case sTag
            Case "GridEX_Queries".ToUpper
                Try
                    Dim oLookup As Framework.Lookups.ContactLookup
                    Dim foundContacts As Framework.Contacts.ContactList
                    Dim ext As String = String.Empty
                    ' The extension of the saved query file depends on the host table. Any other
                    ' table leaves ext empty, so the path ends with the bare key.
                    Select Case HostTableName
                        Case ACTData.ACTTableName.Companies
                            ext = ".QRY"
                        Case ACTData.ACTTableName.Contacts
                            ext = ".CRY"
                        Case ACTData.ACTTableName.Job
                            ext = ".GRY"
                        Case ACTData.ACTTableName.Opportunity
                            ext = ".ORY"
                    End Select
                    ' For each query row, the criteria are loaded from
                    ' "<workgroup>\Queries\<Key><ext>" and the lookup is run. The match count is
                    ' written with group separators; 12345 becomes "12,345" under an en-US
                    ' culture.
                    For Each Row As Janus.Windows.GridEX.GridEXRow In GridEX_Queries.GetRows
                        Dim lookupCriteria As Framework.Lookups.Criteria()
                        ' FileMode.Open throws when the file is absent. The catch below logs it,
                        ' and the rows after that one keep their previous counts.
                        Using fs As New FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & Row.Cells("Key").Text & ext, FileMode.Open)
                            lookupCriteria = HostFramework.Lookups.LoadLookupCriteria(fs)
                        End Using
                        oLookup = HostFramework.Lookups.LookupContactsReplace(lookupCriteria, True, True)
                        foundContacts = oLookup.GetContacts(Nothing)
                        Row.Cells("FilterCount").Text = foundContacts.Count.ToString("N0")
                    Next
                    oLookup = Nothing
                    foundContacts = Nothing
                Catch ex As Exception
                    LogError.Write(ex, "mnuSelectorRefresh_Click:GridEX_Queries")
                End Try
            Case "GridEX_ColorRules".ToUpper
                RefreshList()
            Case "GridEX_DateRange".ToUpper
                ' The date range list is rebuilt by BindDateRange with True as its argument before
                ' the list reloads.
                BindDateRange(True)
                RefreshList()
            Case "GridEX_YesNo".ToUpper, "GridEX_YesNoDetails".ToUpper
                Dim fname As String = Preferences.YesNoFieldsFileName(EntityName)
                ' Deleting the saved file drops the stored isEnabled choices before
                ' BindAvailYesNoFields is called with the same path.
                If IO.File.Exists(fname) Then IO.File.Delete(fname)
                BindAvailYesNoFields(fname)
                RefreshList()
            Case "GridEX_AvailUsers".ToUpper
                Dim fname As String = Preferences.AvailUsersFileName(EntityName)
                If IO.File.Exists(fname) Then IO.File.Delete(fname)
                BindAvailUsers(fname)
                RefreshList()
            Case "GridEX_Custom1".ToUpper
                Dim fname As String = Preferences.PanelCustom1FileName(EntityName, PreferencesEntity.GetValue(EntityName & ".Filter." & "CurrentCustom1Picklist"))
                If IO.File.Exists(fname) Then IO.File.Delete(fname)
                BindPanelCustom1(fname)
                RefreshList()
            Case "GridEX_ShowFor".ToUpper
                Dim fname As String = Preferences.ShowForFileName(EntityName)
                If IO.File.Exists(fname) Then IO.File.Delete(fname)
                BindAvailShowFor(fname)
                RefreshList()
        End Select
    End Sub
#End Region

#Region "MNUCommandBar CustomTeams Events"
    ''' <summary>
    ''' Not wired with Handles here. The command's Tag holds the value passed to Teams.GetTeam.
    ''' </summary>
    Private Sub BaseTeamsCommand_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Dim aRow As DataRow
        Dim teamUser As Framework.Users.User

        Try
            ' On the Core product tier the command does nothing.
            If HostFramework.LicenseManager.ProductTier = Act.Shared.Licensing.ProductTier.Core Then
            Else
                ' Commands without a tag are ignored.
                If Not sender.tag = Nothing Then
                    ' Every user is cleared first. Only rows whose Key equals a roster member's ID
                    ' string are then enabled, so the selection becomes exactly the team members
                    ' present in the table.
                    For Each aRow In oDSUsers.Tables("Rules").Rows
                        aRow.Item("isEnabled") = "FALSE"
                    Next
                    For Each teamUser In HostFramework.Teams.GetTeam(sender.tag).Roster
                        For Each aRow In oDSUsers.Tables("Rules").Rows
                            If aRow.Item("Key").ToString = teamUser.ID.ToString Then aRow.Item("isEnabled") = "TRUE"
                        Next
                    Next
                    ' The result is saved, and the options UI is refreshed through
                    ' RefreshOptionsUI rather than BindAvailUsers.
                    oDSUsers.WriteXml(Preferences.AvailUsersFileName(EntityName), XmlWriteMode.WriteSchema)
                    RefreshOptionsUI()
                    RefreshList()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "BaseTeamsCommand_Click")
        End Try

    End Sub
#End Region

#Region "Selector Handlers - Attach Contacts to Entity"
    ''' <summary>
    ''' Attaches the contacts chosen in a picker to the custom sub-entity behind each selected grid
    ''' row. It either replaces the existing contacts or appends to them, depending on an added
    ''' combo box.
    ''' </summary>
    Private Sub AttachToContacts()
        Dim pickerDialog As ContactPickerDialog = Nothing
        Dim oldCursor As Cursor = Nothing
        Try
            ' At least one selected row is required before the picker opens.
            If Me.usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Passed to the picker as Nothing.
            Dim parentContacts As Framework.Contacts.ContactList = Nothing
            Dim lastNameDesc As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim firstNameDesc As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
            ' The candidate contacts are sorted by last name, then first name, both ascending.
            Dim sortOrder() As Act.Shared.Collections.SortCriteria = {New Act.Shared.Collections.SortCriteria(lastNameDesc, System.ComponentModel.ListSortDirection.Ascending), New Act.Shared.Collections.SortCriteria(firstNameDesc, System.ComponentModel.ListSortDirection.Ascending)}

            pickerDialog = New ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(sortOrder), parentContacts)
            pickerDialog.SelectedContactRequired = True
            pickerDialog.Text = "Select " & Preferences.GetValue("ACT.Entity.Contact.Text")

            ' A combo box is added to the picker at a fixed position. Index 0 means replace and
            ' index 1 means append, and replace is the default.
            Dim actionComboBox As New ComboBox
            actionComboBox.DropDownStyle = ComboBoxStyle.DropDownList
            actionComboBox.Items.Add("Replace " & Preferences.GetValue("ACT.Entity.Contact.Text") & " in selected rows")
            actionComboBox.Items.Add("Append " & Preferences.GetValue("ACT.Entity.Contact.Text") & " to selected rows")
            pickerDialog.Controls.Add(actionComboBox)
            actionComboBox.Location = New System.Drawing.Point(341, 92)
            actionComboBox.Size = New System.Drawing.Size(271, 21)
            actionComboBox.SelectedIndex = 0

            If pickerDialog.ShowDialog() = DialogResult.OK Then
                If pickerDialog.SelectedContacts.Count = 0 Then
                    MessageBox.Show("You must select at least one " & Preferences.GetValue("ACT.Entity.Contact.Text") & ".", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' The progress bar appears only for more than five rows. With six selected
                    ' rows it shows, with Maximum set to 6.
                    If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                        oProgressBar = New Utilities.frmProgressBar
                        oProgressBar.Text = "Gallanex.UI.Impact.v4" & ": " & "Attaching" 'NO I18N
                        oProgressBar.Visible = True
                        oProgressBar.ProgressBar1.Value = 0
                        oProgressBar.ProgressBar1.Maximum = Me.usrGridExGeneric.GridEX.SelectedItems.Count
                        oProgressBar.Show()
                        oProgressBar.Refresh()
                    End If
                    oldCursor = Cursor.Current
                    Cursor.Current = Cursors.WaitCursor
                    ' Selected items that are not records, such as group rows, are skipped. Rows
                    ' for which GetSubEntityItem returns Nothing are skipped too.
                    For Each row As Janus.Windows.GridEX.GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                        If row.RowType = Janus.Windows.GridEX.RowType.Record Then
                            ' oProgressBar is a field, so it is stepped only when an instance
                            ' exists and is visible.
                            If Not oProgressBar Is Nothing Then
                                If oProgressBar.Visible = True Then
                                    oProgressBar.ProgressBar1.PerformStep()
                                End If
                            End If
                            Dim subentity As Classes.CustomSubEntityGallanex = GetSubEntityItem(row.GetRow())
                            If Not subentity Is Nothing Then
                                If actionComboBox.SelectedIndex = 0 Then
                                    'Remove then Attach
                                    subentity.SetContacts(pickerDialog.SelectedContacts)
                                Else
                                    'Preserved and then Attach
                                    For Each oContact As Framework.Contacts.Contact In pickerDialog.SelectedContacts
                                        ' In append mode each chosen contact is added one at a
                                        ' time, keeping the contacts already attached.
                                        Classes.CustomSubEntity.AddContactToEntity(HostFramework, subentity, oContact)
                                    Next
                                End If
                                ' Changes are saved per sub-entity after either action.
                                subentity.Update()
                            End If
                        End If
                    Next
                    ' On success the bar is closed and the cursor restored here. The Finally block
                    ' repeats both in case an exception skipped these lines.
                    If Not oProgressBar Is Nothing Then oProgressBar.Close()
                    Cursor.Current = oldCursor
                    RefreshList()
                End If
            End If
        Catch pde As Framework.PermissionDeniedException
            ' A permission failure is shown to the user; any other exception is only logged.
            MessageBox.Show(pde.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Catch ex As Exception
            LogError.Write(ex, "AttachToContacts")
        Finally
            If Not oProgressBar Is Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
            If oldCursor IsNot Nothing Then Cursor.Current = oldCursor
            ' The picker is disposed whatever the outcome. The combo box added to it is among its
            ' controls.
            If pickerDialog IsNot Nothing Then pickerDialog.Dispose()
        End Try

    End Sub
#End Region

End Class
