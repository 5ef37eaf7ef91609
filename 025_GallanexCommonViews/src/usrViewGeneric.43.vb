' Adds the grid's column context-menu actions, its sort and group-by dialogs, the selector-panel
' menu commands and bulk contact attachment to the shared user control. Most actions follow one
' pattern. They close the open context menu and pump messages, change the grid, a preference value
' or a selector DataSet, persist that change, and then call RefreshList to rebuild the list. The
' selector DataSets keep a string isEnabled flag in their "Rules" tables and are written back to
' XML, with schema, before the refresh runs. The sort and group-by dialogs are wrapped by
' RemoveHostAppplicationHandlers and AddHostAppplicationHandlers.
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Dialogs
Imports Gallanex.Common.Utilities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Extensions
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.Toolkit
Imports Act.Framework.Views
Imports Janus.Windows.Common
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars
Imports System.Data
Imports Act.Framework
Imports Act.Framework.Lookups
Imports Act.Framework.Users
Imports Act.Framework.Reports.Columns
Imports System.IO
Imports Act.UI.Contacts
Imports Act.Framework.Contacts
Imports DevExpress.XtraCharts
Imports Janus.Windows.FilterEditor
Imports Act.Shared
Imports System.ComponentModel
Imports DevExpress.XtraPivotGrid
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.WebService.ExmServiceReference
Imports Janus.Data
Imports Microsoft.Win32.TaskScheduler
Imports Act.UI.Core
Imports Gallanex.Common.ImportEngine.BE

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' sText is the clicked menu text. "Freeze Column" adds one frozen column and moves
    ''' CurrentGridEXColumn into the last frozen slot. Any other text unfreezes every column at
    ''' once. For example, with FrozenColumns at 2, the count becomes 3 and the column gets Position
    ''' 2, so it becomes the third column from the left.
    ''' </summary>
    Private Sub ColumnsPinned(ByVal sText As String)
        '-----------------------------------------------------------------------------------------------------------------------------
        ContextMenuColumns.Close()
        ' Lets the closed menu finish repainting before the grid is reshaped and the message box
        ' appears.
        Application.DoEvents()

        If sText = "Freeze Column" Then
            ' Auto-resize is turned off whenever a column is frozen, and it is not turned back on
            ' by the unfreeze branch.
            usrGridExGeneric.GridEX.ColumnAutoResize = False
            usrGridExGeneric.GridEX.FrozenColumns += 1
            CurrentGridEXColumn.Position = usrGridExGeneric.GridEX.FrozenColumns - 1
            MessageBox.Show("The column is now pinned to the far left side of the list.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            usrGridExGeneric.GridEX.FrozenColumns = 0
        End If

        ' Runs on both branches, so the new frozen count is stored in the saved layout.
        LayoutSaveGridEx()

    End Sub
    ''' <summary>
    ''' Duplicates CurrentGridEXColumn and then goes straight into the edit flow for
    ''' CurrentGridEXColumn. ColumnEditDetails repeats the menu close and saves the layout. Errors
    ''' are logged, not shown.
    ''' </summary>
    Private Sub ColumnDuplicateDetails()
        '-----------------------------------------------------------------------------------------------------------------------------
        Try

            ContextMenuColumns.Close()
            Application.DoEvents()

            GridExColumnDuplicate(HostApplication, HostFramework, HostTableName, EntityName, CurrentGridEXColumn, usrGridExGeneric.GridEX)
            ColumnEditDetails()


        Catch e As Exception
            LogError.Write(e, "ColumnDuplicateDetails")
        End Try


    End Sub
    ''' <summary>
    ''' Edits CurrentGridEXColumn's definition and saves the layout. It then chooses between a full
    ''' RefreshList and a plain repaint, based on whether the column now carries an aggregate.
    ''' </summary>
    Private Sub ColumnEditDetails()
        '-----------------------------------------------------------------------------------------------------------------------------
        Try

            ContextMenuColumns.Close()
            Application.DoEvents()

            GridExColumnEdit(HostApplication, HostFramework, HostTableName, EntityName, CurrentGridEXColumn)
            LayoutSaveGridEx()

            If Not CurrentGridEXColumn.AggregateFunction = AggregateFunction.None Then
                ' Again this needs to be done as the layout shows the detailtable as deleted.
                ' and the layout doesn't automatically get restored/
                RefreshList()
            Else
                ' A non-aggregate change only needs a repaint of the existing rows, which is
                ' cheaper than rebuilding the list.
                usrGridExGeneric.GridEX.Refresh()
            End If

        Catch e As Exception
            LogError.Write(e, "ColumnEditDetails")
        End Try

    End Sub
    ''' <summary>
    ''' Adds a new field through SubEntityFieldAdd. The layout is saved and the list rebuilt only
    ''' when that call returns an object. A Nothing result, such as a cancelled add, leaves the grid
    ''' untouched.
    ''' </summary>
    Private Sub ColumnsAddNew()
        '-----------------------------------------------------------------------------------------------------------------------------
        ContextMenuColumns.Close()
        Application.DoEvents()

        If SubEntityFieldAdd(HostFramework, EntityDescriptor) IsNot Nothing Then

            ' Saving before RefreshList keeps the current column arrangement stored ahead of the
            ' rebuild.
            LayoutSaveGridEx()

            RefreshList()

        End If

    End Sub


    ''' <summary>
    ''' Shows the sort dialog and applies its sort keys in one of two ways, depending on
    ''' VirtualMode. RefreshList runs after an OK in both modes. Cancel changes nothing.
    ''' </summary>
    Private Sub OpenSort()
        '-----------------------------------------------------------------------------------------------------------------------------
        Try

            ' Resolves Issue 476   added 28/02/12  - When using Infiniti grouping with touch screens (or likely other mouse), the cursor doesn't change like you pass over the group: i.e. it stays as a (?) like what you came into the panel with.
            RemoveHostAppplicationHandlers()

            ' The dialog is seeded with the current EntitySortCriteria so that it can show the
            ' active sort.
            Dim GridEXSort As New frmSort(HostTableName, usrGridExGeneric.GridEX, EntitySortCriteria)

            If GridEXSort.ShowDialog = DialogResult.OK Then

                ' In virtual mode only the first sort key is used. It is converted into
                ' EntitySortCriteria, which drives the data fetch, and only its column keeps a
                ' sort arrow. If the dialog returns keys on LastName and then City, only LastName
                ' sorts the list.
                If VirtualMode Then
                    ' RESIDENT IN THE EXM CACHE
                    '----------------------------------------------------------------------------------------------------------------
                    For Each colResident As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        GridEXSort.GetSortKeys(0).Column.SortIndicator = SortIndicator.None
                    Next

                    EntitySortCriteria = GetSortCriteriaFromGridEx(GridEXSort.GetSortKeys(0))
                    ' Clears every arrow first, so only one column shows a sort indicator
                    ' afterwards.
                    For Each colResident As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        colResident.SortIndicator = SortIndicator.None
                    Next

                    ' Now set the sort indicato
                    GridEXSort.GetSortKeys(0).Column.SortIndicator = IIf(GridEXSort.GetSortKeys(0).SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, SortIndicator.Ascending, SortIndicator.Descending)

                Else
                    ' XDW CACHE
                    For Each colResident As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        ' In non-virtual mode the grid sorts itself. Indicators are reset to
                        ' Default and the root table's sort keys are replaced wholesale with the
                        ' dialog's keys.
                        colResident.SortIndicator = SortIndicator.Default
                    Next

                    usrGridExGeneric.GridEX.RootTable.SortKeys.Clear()

                    usrGridExGeneric.GridEX.RootTable.SortKeys.AddRange(GridEXSort.GetSortKeys)

                    ' Refetch reloads the rows under the new sort keys, and Refresh then repaints
                    ' them.
                    usrGridExGeneric.GridEX.Refetch()
                    usrGridExGeneric.GridEX.Refresh()

                End If

                RefreshList()

            End If
            ' Dispose is reached only when no exception is thrown.
            GridEXSort.Dispose()

        Catch e As Exception
            LogError.Write(e, "OpenSort")
        End Try
        ' Placed after the Try block, so handlers are reattached even when an error was caught and
        ' logged.
        AddHostAppplicationHandlers()

    End Sub
    ''' <summary>
    ''' Shows the group-by dialog for the grid. The dialog result decides the outcome. Abort removes
    ''' all grouping and hides the group-by box. OK replaces the groups and group mode with the
    ''' dialog's choices. Any other result keeps the current grouping.
    ''' </summary>
    Friend Sub OpenGroupBy()

        ' Resolves Issue 476   added 28/02/12  - When using Infiniti grouping with touch screens (or likely other mouse), the cursor doesn't change like you pass over the group: i.e. it stays as a (?) like what you came into the panel with.
        RemoveHostAppplicationHandlers()

        ' Host handlers are removed before this Try block and restored after it, so the restore
        ' also runs after a logged error.
        Try

            Dim bPullProductFields As Boolean = IIf(PreferencesEntity.GetValue("PullProductFields") = "TRUE", True, False)
            Dim sDisplaProductFields As String = PreferencesEntity.GetValue("DisplayProductFields").ToString.ToUpper

            Dim GridEXGroupBy As New frmGroupBy(usrGridExGeneric.GridEX)

            With GridEXGroupBy

                Select Case .ShowDialog
                    Case DialogResult.Abort
                        usrGridExGeneric.GridEX.RootTable.Groups.Clear()
                        usrGridExGeneric.GridEX.GroupByBoxVisible = False

                    Case DialogResult.OK
                        ' Groups are cleared before AddRange, so the dialog's list replaces the
                        ' existing groups instead of adding to them.
                        usrGridExGeneric.GridEX.RootTable.Groups.Clear()
                        usrGridExGeneric.GridEX.GroupByBoxVisible = True
                        usrGridExGeneric.GridEX.RootTable.Groups.AddRange(.getGroups)
                        usrGridExGeneric.GridEX.GroupMode = .getGroupMode

                        ' RefreshOptionsUI runs before RefreshList, so the option controls reflect
                        ' the new grouping when the list is rebuilt.
                        RefreshOptionsUI()
                        RefreshList()

                End Select

            End With
            GridEXGroupBy.Dispose()

        Catch e As Exception
            LogError.Write(e, "OpenGroupBy")
        End Try

        AddHostAppplicationHandlers()

    End Sub

    ''' <summary>
    ''' Enables every entry of the selector panel that owns the menu. The sender's Tag names that
    ''' panel's grid and is compared in upper case on both sides, so case does not matter. Each case
    ''' persists its change before RefreshList, which is the order the refresh relies on.
    ''' </summary>
    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As CommandEventArgs) Handles mnuSelectAll.Click
        '-----------------------------------------------------------------------------------------------------------------------------
        Try

            Select Case sender.tag.ToString.ToUpper

                Case "GridEX_Queries".ToUpper

                    ' Flags are stored as the strings "TRUE" and "FALSE", not as Booleans.
                    For Each drRow As DataRow In dsQueries.Tables("Rules").Rows
                        drRow("isEnabled") = "TRUE"
                    Next

                    ' Written with schema, so the "Rules" table keeps its column types when it is
                    ' read back.
                    dsQueries.WriteXml(PreferencesEntity.QueriesFileName, XmlWriteMode.WriteSchema)

                    RefreshList()

                Case "GridEX_ColorRules".ToUpper

                    For Each drRow As DataRow In dsColorsRule.Tables("Rules").Rows
                        drRow("isEnabled") = "TRUE"
                    Next
                    dsColorsRule.WriteXml(PreferencesEntity.ColorRulesFileName, XmlWriteMode.WriteSchema)

                    RefreshList()

                ' The date range selector has no select-all action; choosing it does nothing.
                Case "GridEX_DateRange".ToUpper

                Case "GridEX_AvailUsers".ToUpper

                    For Each drRow As DataRow In dsAvailableUsers.Tables("Rules").Rows
                        drRow("isEnabled") = "TRUE"
                    Next

                    ' The user list is saved to a per-entity file and rebound from that same file.
                    ' This makes the panel show exactly what was persisted.
                    dsAvailableUsers.WriteXml(Preferences.AvailUsersFileName(EntityName), XmlWriteMode.WriteSchema)

                    BindAvailUsers(Preferences.AvailUsersFileName(EntityName))

                    RefreshList()

                Case "GridEX_Custom1".ToUpper

                    ' The key is built from the field currently chosen for custom panel 1. For
                    ' example, EntityName "Orders" and field "Region" give the key
                    ' "Orders.Filter1.Region.Selected", which receives the "<<ALL>>" marker.
                    PreferencesEntity.SetValue(EntityName & ".Filter1." & PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected", "<<ALL>>")

                    BindPanelCustom1()

                    RefreshList()

                Case "GridEX_Custom2".ToUpper

                    PreferencesEntity.SetValue(EntityName & ".Filter2." & PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected", "<<ALL>>")

                    BindPanelCustom2()

                    RefreshList()

                ' The stages selector only refreshes the list and changes no stored selection.
                Case "Stages".ToUpper
                    RefreshList()
            End Select

        Catch ex As Exception
            LogError.Write(ex, "mnuSelectAll_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Mirrors mnuSelectAll_Click but writes "FALSE" flags and the "&lt;&lt;NONE&gt;&gt;" marker.
    ''' It has no "Stages" case, so that tag does nothing here.
    ''' </summary>
    Private Sub mnuSelectNone_Click(ByVal sender As System.Object, ByVal e As CommandEventArgs) Handles mnuSelectNone.Click
        '-----------------------------------------------------------------------------------------------------------------------------
        Try

            Select Case sender.tag.ToString.ToUpper

                Case "GridEX_Queries".ToUpper

                    For Each drRow As DataRow In dsQueries.Tables("Rules").Rows
                        drRow("isEnabled") = "FALSE"
                    Next

                    dsQueries.WriteXml(PreferencesEntity.QueriesFileName, XmlWriteMode.WriteSchema)

                    RefreshList()

                Case "GridEX_ColorRules".ToUpper

                    For Each drRow As DataRow In dsColorsRule.Tables("Rules").Rows
                        drRow("isEnabled") = "FALSE"
                    Next
                    dsColorsRule.WriteXml(PreferencesEntity.ColorRulesFileName, XmlWriteMode.WriteSchema)

                    RefreshList()

                Case "GridEX_DateRange".ToUpper

                Case "GridEX_AvailUsers".ToUpper

                    For Each drRow As DataRow In dsAvailableUsers.Tables("Rules").Rows
                        drRow("isEnabled") = "FALSE"
                    Next
                    dsAvailableUsers.WriteXml(Preferences.AvailUsersFileName(EntityName), XmlWriteMode.WriteSchema)

                    BindAvailUsers(Preferences.AvailUsersFileName(EntityName))

                    RefreshList()

                Case "GridEX_Custom1".ToUpper

                    ' Uses the same key scheme as select-all, so "<<NONE>>" overwrites any
                    ' "<<ALL>>" or explicit selection stored for the current field.
                    PreferencesEntity.SetValue(EntityName & ".Filter1." & PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected", "<<NONE>>")

                    BindPanelCustom1()

                    RefreshList()

                Case "GridEX_Custom2".ToUpper

                    PreferencesEntity.SetValue(EntityName & ".Filter2." & PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected", "<<NONE>>")

                    BindPanelCustom2()

                    RefreshList()

            End Select

        Catch ex As Exception
            LogError.Write(ex, "mnuSelectNone_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the selector panel named by the menu's Tag. For queries it recomputes each query's
    ''' result count. For the user and custom panels it deletes the stored selection file and
    ''' rebinds from the same path. Color rules and date range only re-bind or refresh.
    ''' </summary>
    Private Sub mnuSelectorRefresh_Click(ByVal sender As System.Object, ByVal e As CommandEventArgs) Handles mnuSelectorRefresh.Click
        '-----------------------------------------------------------------------------------------------------------------------------
        Try

            Dim sTag As String = sender.tag.ToString.ToUpper

            Select Case sTag

                Case "GridEX_Queries".ToUpper

                    Try

                        ContextMenuPanelCustom1.Close()

                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                        ' Update the Recipient Counts
                        '-----------------------------------------------------------------------------
                        Dim sExtension As String = String.Empty
                        ' The saved-query file extension depends on the host table. Any other
                        ' table leaves the extension empty, so the lookup uses the bare key as the
                        ' file name.
                        Select Case HostTableName
                            Case ACTData.ACTTableName.Contact : sExtension = ".QRY"
                            Case ACTData.ACTTableName.Company : sExtension = ".CRY"
                            Case ACTData.ACTTableName.Group : sExtension = ".GRY"
                            Case ACTData.ACTTableName.Opportunity : sExtension = ".ORY"
                        End Select

                        Dim lCmp As ContactLookup
                        Dim oList As ContactList

                        ' Each query row's Key names a criteria file under the workgroup's Queries
                        ' folder. The file is loaded, run as a contact lookup, and its contact
                        ' count is written into the FilterCount cell.
                        For Each drRow As GridEXRow In GridEX_Queries.GetRows

                            Dim araCriteria As Criteria()
                            ' The file is opened with FileMode.Open, so a missing query file
                            ' throws. The inner Catch then logs it, and the rows after it are left
                            ' with their old counts.
                            Using fpStream As New FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & drRow.Cells("Key").Text & sExtension, IO.FileMode.Open)

                                araCriteria = HostFramework.Lookups.LoadLookupCriteria(fpStream)

                            End Using

                            lCmp = HostFramework.Lookups.LookupContactsReplace(araCriteria, True, True)

                            oList = lCmp.GetContacts(Nothing)
                            ' The "N0" format gives a grouped whole number, such as 1234 shown as
                            ' "1,234" under an English culture.
                            drRow.Cells("FilterCount").Text = oList.Count.ToString("N0")

                        Next

                        ' SAVE THE LAYOUT FIRST
                        dsQueries.WriteXml(PreferencesEntity.QueriesFileName, XmlWriteMode.WriteSchema)


                        lCmp = Nothing
                        oList = Nothing


                    Catch ex As Exception
                        LogError.Write(ex, "mnuSelectorRefresh_Click:GridEX_Queries")
                    End Try

                Case "GridEX_ColorRules".ToUpper

                    RefreshList()

                Case "GridEX_DateRange".ToUpper

                    ' BindDateRange is called with True before the list refresh.
                    BindDateRange(True)
                    RefreshList()

                Case "GridEX_AvailUsers".ToUpper

                    Dim sFileName As String = Preferences.AvailUsersFileName(EntityName)

                    ' Deletes the saved available-users file before BindAvailUsers is called with
                    ' that same path, so the earlier enable flags cannot be read back from it.
                    If IO.File.Exists(sFileName) = True Then
                        IO.File.Delete(sFileName)
                    End If

                    BindAvailUsers(sFileName)
                    RefreshList()

                Case "GridEX_Custom1".ToUpper

                    ' The file path depends on the entity and on the picklist currently assigned
                    ' to custom panel 1. Only that picklist's stored selection is discarded.
                    Dim sCustom1_FileName As String = Preferences.PanelCustom1FileName(EntityName, PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1Picklist"))

                    If IO.File.Exists(sCustom1_FileName) = True Then
                        IO.File.Delete(sCustom1_FileName)
                    End If

                    BindPanelCustom1()
                    RefreshList()

                Case "GridEX_Custom2".ToUpper

                    Dim sCustom2_FileName As String = Preferences.PanelCustom2FileName(EntityName, PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom2Picklist"))

                    If IO.File.Exists(sCustom2_FileName) = True Then
                        IO.File.Delete(sCustom2_FileName)
                    End If
                    BindPanelCustom2()
                    RefreshList()

            End Select


        Catch ex As Exception
            LogError.Write(ex, "mnuSelectorRefresh_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Replaces the user selection with the roster of the team named by the sender's Tag. It exits
    ''' without change on the Base product tier or when the Tag is empty.
    ''' </summary>
    Private Sub BaseTeamsCommand_Click(ByVal sender As System.Object, ByVal e As CommandEventArgs)
        '-----------------------------------------------------------------------------------------------------------------------------
        Try

            If HostFramework.LicenseManager.ProductTier = Act.Shared.Licensing.ProductTier.Base Then Exit Sub
            If sender.tag = Nothing Then Exit Sub

            ' First clear all roles
            For Each drRow As DataRow In dsAvailableUsers.Tables("Rules").Rows
                ' Every user is disabled first, so only the team's members stay enabled
                ' afterwards.
                drRow("isEnabled") = "FALSE"

            Next

            ' Each roster user is matched against the rows by the user ID as a string. Members
            ' with no row in the "Rules" table are ignored, and non-members stay disabled.
            For Each oUser As Act.Framework.Users.User In HostFramework.Teams.GetTeam(sender.tag).Roster

                For Each drRow As DataRow In dsAvailableUsers.Tables("Rules").Rows
                    If drRow("Key").ToString = oUser.ID.ToString Then drRow("isEnabled") = "TRUE"
                Next

            Next

            ' SAVE THE LAYOUT FIRST
            dsAvailableUsers.WriteXml(Preferences.AvailUsersFileName(EntityName), XmlWriteMode.WriteSchema)

            ' Options UI and list are refreshed only after the new selection has been written to
            ' disk.
            RefreshOptionsUI()
            RefreshList()

        Catch ex As Exception
            LogError.Write(ex, "BaseTeamsCommand_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Links contacts chosen in a picker to every selected record row, either replacing each row's
    ''' contacts or appending to them. Permission errors are shown to the user, and other errors are
    ''' logged. The Finally block restores the progress bar, cursor and dialog on every path.
    ''' </summary>
    Private Sub AttachToContacts()
        '-----------------------------------------------------------------------------------------------------------------------------
        Dim dlgPicker As ContactPickerDialog = Nothing
        ' Stays Nothing until the wait cursor is set, so Finally restores a cursor only if one was
        ' actually replaced.
        Dim curPrevious As System.Windows.Forms.Cursor = Nothing
        Try

            ' At least one grid row must be selected before the picker opens.
            If usrGridExGeneric.GridEX.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select one or more rows from the list.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                Dim oSelectedList As ContactList = Nothing
                Dim cfdLastName As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
                Dim cfdFirstName As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)
                ' The picker lists all contacts, sorted by last name and then first name.
                Dim araSort As SortCriteria() = New SortCriteria() {New SortCriteria(cfdLastName, ListSortDirection.Ascending), New SortCriteria(cfdFirstName, ListSortDirection.Ascending)}

                dlgPicker = New ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(araSort), oSelectedList)
                dlgPicker.SelectedContactRequired = True

                ' When RenameViewsSwitch is "TRUE" the fixed word "contacts" is used. Otherwise
                ' the configured contact entity label is used.
                If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                    dlgPicker.Text = "Select Contacts"
                Else
                    dlgPicker.Text = "Select " & Preferences.GetValue("ACT.Entity.Contact.Text")
                End If

                ' Injects a mode combo into the picker at a fixed position. Index 0 means replace
                ' and index 1 means append, with replace as the default.
                Dim cboMode As New ComboBox
                cboMode.DropDownStyle = ComboBoxStyle.DropDownList

                If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                    cboMode.Items.Add("Replace contacts in selected rows")
                    cboMode.Items.Add("Append contacts to selected rows")
                Else
                    cboMode.Items.Add("Replace " & Preferences.GetValue("ACT.Entity.Contact.Text") & " in selected rows")
                    cboMode.Items.Add("Append " & Preferences.GetValue("ACT.Entity.Contact.Text") & " to selected rows")
                End If

                dlgPicker.Controls.Add(cboMode)
                cboMode.Location = New Point(341, 92)
                cboMode.Size = New Size(271, 21)
                cboMode.SelectedIndex = 0

                If dlgPicker.ShowDialog = DialogResult.OK Then

                    ' An OK with an empty selection is refused with a message, and no rows are
                    ' changed.
                    If dlgPicker.SelectedContacts.Count = 0 Then

                        If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                            MessageBox.Show("You must select at least one contact.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("You must select at least one " & Preferences.GetValue("ACT.Entity.Contact.Text") & ".", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                    Else

                        ' The progress bar is shown only for more than five selected items. Its
                        ' maximum is the full selected count.
                        If usrGridExGeneric.GridEX.SelectedItems.Count > 5 Then
                            oProgressBar = New frmProgressBar
                            oProgressBar.Text = "Gallanex.UI.Impact.v5: Attaching"
                            oProgressBar.Visible = True
                            oProgressBar.ProgressBar1.Value = 0
                            oProgressBar.ProgressBar1.Maximum = usrGridExGeneric.GridEX.SelectedItems.Count
                            oProgressBar.Show()
                            oProgressBar.Refresh()
                        End If

                        curPrevious = System.Windows.Forms.Cursor.Current
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                        For Each oItem As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems

                            ' Group and other non-record rows are skipped. So are rows with no
                            ' sub-entity.
                            If oItem.RowType = RowType.Record Then

                                If oProgressBar IsNot Nothing AndAlso oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()

                                Dim oEntity As CustomSubEntityGallanex = GetCustomSubEntity(oItem.GetRow)

                                If oEntity IsNot Nothing Then

                                    If cboMode.SelectedIndex = 0 Then
                                        ' In replace mode the contact set is replaced with the
                                        ' picked contacts. In append mode each picked contact is
                                        ' added through AddContactToEntity.
                                        oEntity.SetContacts(dlgPicker.SelectedContacts)
                                    Else
                                        For Each oContact As Contact In dlgPicker.SelectedContacts
                                            AddContactToEntity(HostFramework, oEntity, oContact)
                                        Next
                                    End If

                                    ' Each entity is saved on its own. An exception part-way
                                    ' through leaves the rows already processed updated.
                                    oEntity.Update()

                                End If

                            End If

                        Next

                        ' On the normal path the bar is closed and the cursor restored here,
                        ' before RefreshList. Finally repeats both steps only as a fallback.
                        If oProgressBar IsNot Nothing Then oProgressBar.Close()
                        System.Windows.Forms.Cursor.Current = curPrevious

                        RefreshList()

                    End If

                End If

            End If

        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "AttachToContacts")
        Finally
            If oProgressBar IsNot Nothing AndAlso oProgressBar.Visible Then oProgressBar.Close()
            If curPrevious IsNot Nothing Then System.Windows.Forms.Cursor.Current = curPrevious
            If dlgPicker IsNot Nothing Then dlgPicker.Dispose()
        End Try

    End Sub

End Class
