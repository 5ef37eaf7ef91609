' Context-menu handlers for the task list control. They act on rows selected in the activities
' grid (usrGridEXActivities), and each row's DataRow carries the ACT activity object under
' "ACTActivity" and its id under "ACTIVITY ActivityId". Activity actions include opening the
' parent record, clearing, erasing, going to the contact, building lookups and merging a template.
' Most of them hand the work to the shared Activities helpers and then call RefreshTaskListPlus so
' the grid reloads. Around clear and erase, host application handlers are detached and reattached
' so host events do not reach this control mid-operation. Column menu items close the column
' context menu first, and the filter panels' select-all items persist their rule datasets to XML
' before rebinding.
Imports WS = Gallanex.Common.WebService
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Imports Gallanex.Common.WebService
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Microsoft.Win32.TaskScheduler
Imports System.Security.Principal
Imports System.IO
Imports Act.Shared
Imports Act.Framework.ActivityAccessors
Imports Gallanex.Common.Classes
Imports Janus.Windows.GridEX

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region "mnuClick"

    ''' <summary>
    ''' Opens the record editor for the project sub-entity attached to the first selected activity,
    ''' using EntityManagerProject both to find it and to edit it. If no sub-entity is linked, a
    ''' message names the managed entity's display name. Any exception is logged under this
    ''' handler's name and the action simply ends.
    ''' </summary>
    Private Sub mnuOpenParent_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuOpenParent.Click

        Try

            Dim strDebug As String
            Dim strContactIdDefault As String
            Dim oActivity As Activity

            strDebug = String.Empty
            strContactIdDefault = String.Empty
            oActivity = Nothing

            ' The grid row's data column holds the ACT Activity object itself, not an id, so no
            ' database lookup is needed here.
            oActivity = usrGridEXActivities.GridExActivities.SelectedItems(0).GetRow.DataRow.item("ACTActivity")

            Dim oCustomSubEntity As Classes.CustomSubEntityGallanex = CustomSubEntityRelations.getProjectSubEntity(HostApplication, HostFramework, EntityDataMode, Me.EntityManagerProject, oActivity)

            If Not oCustomSubEntity Is Nothing Then
                Classes.CustomSubEntity.SubEntityItemEdit(
                    HostApplication,
                    HostFramework,
                    EntityViewMode,
                    EntityTabMode,
                    oCustomSubEntity,
                    Nothing,
                    EntityManagerProject)
            Else
                MessageBox.Show("This activity is not attached to a " & EntityManagerProject.ManagedEntity.DisplayName, "Impact - Task List Plus",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If


        Catch ex As Exception
            LogError.Write(ex, "mnuOpenParent_Click")
        End Try

    End Sub

    Private Sub mnuACT_Send_activity_email_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Send_activity_email.Click

        Try

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Delete goes through the erase handler, so it gets the same confirmation prompt, progress bar
    ''' and grid cleanup.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuDelete.Click
        mnuACT_Erase_Multiple_Activities_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Clears the selected activities. A single selection toggles between clear and unclear for
    ''' that one activity. A multiple selection is passed to the host's own multi-clear dialog.
    ''' </summary>
    Private Sub mnuACT_Clear_multiple_activities_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuClose.Click

        ' With nothing selected there is nothing to clear.
        If usrGridEXActivities.GridExActivities.SelectedItems.Count = 0 Then Return

        If usrGridEXActivities.GridExActivities.SelectedItems.Count = 1 Then

            ' The single case reads the grid's current row rather than the selection list.
            ' Handlers are detached only when that row has data.
            If Not usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow Is Nothing Then
                RemoveHostAppplicationHandlers()

                Dim oActivity As Activity = usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow.item("ACTActivity")
                ' The row may point to an activity that no longer exists. The handlers are
                ' reattached before leaving so the control keeps receiving host events.
                If oActivity Is Nothing Then
                    AddHostAppplicationHandlers()
                    MessageBox.Show("Could not find activity." & Chr(13) & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' An already cleared activity is unclear-ed instead. The list refreshes only if
                ' the dialog returns OK, so a cancel leaves the grid untouched.
                If oActivity.IsCleared Then
                    If Activities.UnClearActivity(HostApplication, oActivity) = DialogResult.OK Then
                        RefreshTaskListPlus()
                    End If
                Else
                    ' The edit style is looked up by activity type name in the edit-forms table.
                    Dim style As Classes.Activities.EditStyle = Activities.GetEditStyle(odsTypesEditForms, oActivity.TypeName)

                    ' The two calendar events views always use the dialogue style, whatever the
                    ' type table says.
                    If Me.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.tlpCalendarEventsToDo_previousEvents Or
                        Me.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.tlpCalendarEventsToDo_upcomingEvents Then

                        style = Classes.Activities.EditStyle.Dialogue

                    End If

                    If Activities.ClearActivity(HostApplication, HostFramework, oActivity, Nothing, style) = DialogResult.OK Then
                        RefreshTaskListPlus()
                    End If
                End If

                AddHostAppplicationHandlers()
            End If

        Else

            ' Array bounds are upper-inclusive, so Count - 1 gives one slot per selected row. For
            ' example, 3 selected rows give indices 0 to 2.
            Dim arrGuids() As Guid = New Guid(usrGridEXActivities.GridExActivities.SelectedItems.Count - 1) {}

            Dim oGridEXSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem
            Dim oGridExRow As Janus.Windows.GridEX.GridEXRow
            ' index starts at 0 by default and advances once per selected row in step with the
            ' array.
            Dim index As Int32

            For Each oGridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems

                oGridExRow = oGridEXSelectedItem.GetRow
                arrGuids(index) = oGridExRow.DataRow.item("ACTIVITY ActivityId")
                index += +1

            Next

            ' The ids are turned back into Activity objects so the host's multi-clear can work on
            ' them.
            Dim oActivities() As Activity = Activities.GetActivitiesByGuids(HostFramework, arrGuids, True)

            RemoveHostAppplicationHandlers()

            HostApplication.UIActivityManager.ClearMultipleActivities(oActivities)

            AddHostAppplicationHandlers()

            ' Unlike the single case, the refresh runs regardless of what the user chose in the
            ' host dialog.
            RefreshTaskListPlus()

        End If

    End Sub

    ''' <summary>
    ''' Erases every selected activity after a yes/no confirmation, deleting each through the shared
    ''' helper. The selected rows are then removed from the grid directly before a full refresh.
    ''' </summary>
    Private Sub mnuACT_Erase_Multiple_Activities_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuErase.Click

        Try
            Dim strMessage As String = ""
            ' The prompt wording follows the count. One row gives "Erase this 1 activity?", and 5
            ' rows give "Erase these 5 activities?". An empty selection exits before asking.
            Select Case usrGridEXActivities.GridExActivities.SelectedItems.Count
                Case 0
                    Exit Sub
                Case 1
                    strMessage = "Erase this 1 activity?"
                Case Else
                    strMessage = "Erase these " & usrGridEXActivities.GridExActivities.SelectedItems.Count.ToString & " activities?"
            End Select

            If MessageBox.Show(strMessage, "Impact - Task List Plus", MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub

            ' oProgressBar is a form-level field. A new one is created on every erase and disposed
            ' at the end whether or not it was shown.
            oProgressBar = New frmProgressBar
            oProgressBar.Text = "Impact - Task List Plus: erasing"

            ' The bar is shown only for more than 10 rows. For 25 rows its maximum is 25 and each
            ' deleted activity steps it once.
            If usrGridEXActivities.GridExActivities.SelectedItems.Count > 10 Then
                oProgressBar.Visible = True
                oProgressBar.ProgressBar1.Value = 0
                oProgressBar.ProgressBar1.Maximum = usrGridEXActivities.GridExActivities.SelectedItems.Count
                oProgressBar.Show()
                oProgressBar.Refresh()
            End If

            Try

                Dim oActivity As Activity = Nothing

                For Each oGridEXSelectedItem As GridEXSelectedItem In usrGridEXActivities.GridExActivities.SelectedItems
                    oActivity = oGridEXSelectedItem.GetRow.DataRow.item("ACTActivity")

                    ' Each delete gets an accessor built from the activity's own accessor id and
                    ' name.
                    Dim oActivityAccessor = New ActivityAccessor(oActivity.AccessorId, oActivity.AccessorName, Nothing)

                    Gallanex.Common.Classes.Activities.DeleteActivity(HostFramework, oActivity, oActivityAccessor, False)

                    ' Progress bar failures are swallowed so they cannot interrupt the deletions.
                    Try
                        If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep()
                    Catch ex As Exception
                    End Try

                Next

            Catch ex As Exception
                LogError.Write(ex, "Erase_Multiple_Activities_Click:DeleteActivity")
                MessageBox.Show("One or more activities could not be erased.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

            ' Deletion is allowed on the grid only long enough to remove the selected rows. It is
            ' switched back off unless the TagModeSwitch preference is "TRUE".
            usrGridEXActivities.GridExActivities.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            usrGridEXActivities.GridExActivities.Delete()
            If PreferencesTLP.GetValue("TagModeSwitch") <> "TRUE" Then usrGridEXActivities.GridExActivities.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False

            AddHostAppplicationHandlers()

            If oProgressBar.Visible Then oProgressBar.Visible = False
            oProgressBar.Dispose()

            ' SkipRefresh is reset so the following RefreshTaskListPlus actually reloads the list.
            SkipRefresh = False

            RefreshTaskListPlus()

        Catch ex As Exception
            LogError.Write(ex, "mnuACT_Erase_Multiple_Activities_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Jumps to the contact of the grid's current row, passing the activity id from that row to the
    ''' shared helper.
    ''' </summary>
    Private Sub mnuACT_Goto_contact_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Goto_contact.Click
        Try
            Gallanex.Common.Classes.Activities.GotoActivityContact(HostApplication, HostFramework, usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow.item("ACTIVITY ActivityId"))
        Catch ex As Exception
            LogError.Write(ex, "mnuACT_Goto_contact_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Builds an ACT contact lookup from the grid. One selected row goes straight to the lookup
    ''' with the same arguments as answering No below. Several rows trigger a prompt first.
    ''' </summary>
    Private Sub mnuACT_Create_lookup_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Create_lookup.Click

        If usrGridEXActivities.GridExActivities.SelectedItems.Count = 1 Then
            'apply IN only
            Activities.CreateLookupGridEx(HostApplication, HostFramework, True, usrGridEXActivities.GridExActivities, True, False)
        Else
            'ask the user of IN only or replace

            Dim intMsgBoxMessageCount As Integer
            Dim intMsgBoxMessageCount2 As Integer
            intMsgBoxMessageCount2 = usrGridEXActivities.GridExActivities.SelectedItems.Count
            intMsgBoxMessageCount = usrGridEXActivities.GridExActivities.SelectedItems.Count

            ' Yes passes False as the fifth argument and No passes True. The prompt presents these
            ' as the selected rows only versus all rows.
            If MessageBox.Show("Create a lookup from the " & intMsgBoxMessageCount2.ToString _
                & " selected rows?" & vbCr & vbCr & "Click 'YES' to lookup " & intMsgBoxMessageCount.ToString _
                & " selected rows only." & vbCr & "Click 'NO' to lookup ALL rows.", "Lookup", MessageBoxButtons.YesNo, _
                MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                Activities.CreateLookupGridEx(HostApplication, HostFramework, True, usrGridEXActivities.GridExActivities, False, False)
            Else
                Activities.CreateLookupGridEx(HostApplication, HostFramework, True, usrGridEXActivities.GridExActivities, True, False)
            End If

        End If

    End Sub

    ''' <summary>
    ''' After confirmation, builds a lookup with the last argument set to True. The prompt describes
    ''' this as excluding the selected rows.
    ''' </summary>
    Private Sub mnuACT_Create_lookupReveresed_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Create_lookupReveresed.Click
        If MessageBox.Show("Create a contact lookup excluding the " & Me.usrGridEXActivities.GridExActivities.SelectedItems.Count.ToString _
                           & " selected rows?", "Lookup", MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
            Activities.CreateLookupGridEx(HostApplication, HostFramework, True, Me.usrGridEXActivities.GridExActivities, False, True)
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a template file, merges it for the current contact into the temp folder,
    ''' and opens the result.
    ''' </summary>
    Private Sub TemplateGet()
        Try


            Dim strExt As String = "*"
            Dim strWordProcesser As String
            strWordProcesser = HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")

            ' The extension for the file filter depends on the default word processor preference.
            ' The ACT processor gives TPL, and every other value gives DOC.
            If strWordProcesser = "ACT! Word Processor" Or strWordProcesser = "ACT" Then
                strExt = "TPL"
            Else
                strExt = "DOC"
            End If


            Dim objOpenDialog As OpenFileDialog = New OpenFileDialog()
            objOpenDialog.Filter = "ACT Template (*." & strExt & ")|*." & strExt
            ' Doubled backslashes in the shared preferences path are collapsed before it is used
            ' as the dialog's start folder.
            objOpenDialog.InitialDirectory = PreferencesTLP.PreferenceFolderShared.Replace("\\", "\")
            objOpenDialog.Title = "Gallanex.UI.Impact.Calendar.v5"

            If (objOpenDialog.ShowDialog() = DialogResult.OK) Then

                'get the content from the selected word processor or template
                Dim oDocuments As Common.DocEngine.MergeDocuments = New Common.DocEngine.MergeDocuments(HostApplication, HostFramework, Me.HostApplication.ApplicationState.CurrentContact)

                ' Row data is supplied to the merge only when exactly one row is selected. If
                ' reading it fails, the merge still runs without it.
                If usrGridEXActivities.GridExActivities.SelectedItems.Count = 1 Then
                    Try
                        oDocuments.EntityDataRow = usrGridEXActivities.GridExActivities.SelectedItems(0).GetRow.DataRow
                    Catch ex As Exception
                    End Try
                End If

                Dim strFileNameMerged As String = String.Empty

                'merge the template
                Dim strFileNameTemplate As String = objOpenDialog.FileName
                Dim strFilenameOutPutFolder As String = System.IO.Path.GetTempPath
                ' The merged file keeps the template's base name and extension but is written to
                ' the temp folder.
                Dim strFileNameOutPutNameNoExt As String = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(objOpenDialog.FileName)
                Dim strFileNameOutPutNameExt As String = Gallanex.Common.Utilities.Computer.JustExtension(objOpenDialog.FileName)
                ' DocEngine preferences are loaded from a fixed folder under the user's Documents
                ' folder.
                Dim dsPref As Common.DocEngine.PreferencesDataSet =
                    New Common.DocEngine.PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\\Gallanex.Common.DocEngine\")
                strFileNameMerged = oDocuments.MergeTemplate(strFileNameTemplate, strFilenameOutPutFolder, strFileNameOutPutNameNoExt, strFileNameOutPutNameExt, dsPref, True)

                'open the document
                If System.IO.File.Exists(strFileNameMerged) Then
                    ' The merged document is opened only if the merge actually produced a file at
                    ' the returned path.
                    Common.DocEngine.MergeDocuments.DocumentOpen(Me.HostApplication, strFileNameMerged,
                                                                  Me.HostApplication.ApplicationState.CurrentContact, dsPref)
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "TemplateGet")
        End Try
    End Sub


    ''' <summary>
    ''' Printing is routed to the print preview routine with the menu's sender and arguments.
    ''' </summary>
    Private Sub mnuACT_Print_task_list_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuACT_Print_task_list.Click
        Try
            Me.GridExPrintPreview(sender, e)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UsrViewTaskList:mnuPrint_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Sorts the grid by the column held in CurrentGridEXColumn, highest first. The existing sort
    ''' keys are cleared so this column becomes the only sort.
    ''' </summary>
    Private Sub mnuSortDescending_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSortDescending.Click
        ' Closing the menu and pumping messages lets it disappear before the grid re-sorts.
        ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()

        usrGridEXActivities.GridExActivities.RootTable.SortKeys.Clear()

        Dim oGridEXSortKey As Janus.Windows.GridEX.GridEXSortKey = New GridEXSortKey

        oGridEXSortKey.Column = usrGridEXActivities.CurrentGridEXColumn
        oGridEXSortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Descending

        usrGridEXActivities.GridExActivities.RootTable.SortKeys.Add(oGridEXSortKey)
    End Sub

    ''' <summary>
    ''' Same as the descending sort, but lowest first. Any previous sort keys are replaced.
    ''' </summary>
    Private Sub mnuSortAscending_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSortAscending.Click
        ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        usrGridEXActivities.GridExActivities.RootTable.SortKeys.Clear()

        Dim oGridEXSortKey As Janus.Windows.GridEX.GridEXSortKey = New GridEXSortKey

        oGridEXSortKey.Column = usrGridEXActivities.CurrentGridEXColumn
        oGridEXSortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending

        usrGridEXActivities.GridExActivities.RootTable.SortKeys.Add(oGridEXSortKey)
    End Sub

    ''' <summary>
    ''' Sizes only the current column to its content. Auto-resize is turned off first, otherwise the
    ''' grid would stretch columns back to fill its width.
    ''' </summary>
    Private Sub mnuColumnsBestFit_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsBestFit.Click
        ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        usrGridEXActivities.GridExActivities.ColumnAutoResize = False
        usrGridEXActivities.CurrentGridEXColumn.AutoSize()

    End Sub

    ''' <summary>
    ''' Sizes every column to its content, again with auto-resize off so the fitted widths stay.
    ''' </summary>
    Private Sub mnuColumnsBestFitAll_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsBestFitAll.Click
        ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        usrGridEXActivities.GridExActivities.ColumnAutoResize = False
        usrGridEXActivities.GridExActivities.AutoSizeColumns()

    End Sub

    ''' <summary>
    ''' Toggles auto-resize of columns to the grid width.
    ''' </summary>
    Private Sub mnuColumnsAutoFit_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsAutoFit.Click
        ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        usrGridEXActivities.GridExActivities.ColumnAutoResize = Not usrGridEXActivities.GridExActivities.ColumnAutoResize

        ' When auto-resize is turned off, each visible column is widened by 5. For example, an
        ' 80-wide column becomes 85.
        If usrGridEXActivities.GridExActivities.ColumnAutoResize = False Then

            Dim oGridExColumn As Janus.Windows.GridEX.GridEXColumn
            For Each oGridExColumn In usrGridEXActivities.GridExActivities.RootTable.Columns
                If oGridExColumn.Visible Then
                    oGridExColumn.Width = oGridExColumn.Width + 5
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' The menu text decides the action. "Freeze Column" adds the current column to the frozen
    ''' block, and any other text unfreezes all columns.
    ''' </summary>
    Private Sub mnuColumnsPinned_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsFrozen.Click
        ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        If sender.text = "Freeze Column" Then
            usrGridEXActivities.GridExActivities.ColumnAutoResize = False
            ' Adding one frozen column and moving the current column to position FrozenColumns - 1
            ' places it in the last frozen slot. With 0 frozen, the count becomes 1 and the column
            ' moves to position 0.
            usrGridEXActivities.GridExActivities.FrozenColumns += 1
            usrGridEXActivities.CurrentGridEXColumn.Position = usrGridEXActivities.GridExActivities.FrozenColumns - 1

        Else
            usrGridEXActivities.GridExActivities.FrozenColumns = 0
        End If

    End Sub

    ''' <summary>
    ''' Opens the column details editor for the current column. The False argument means editing,
    ''' not adding.
    ''' </summary>
    Private Sub mnuColumnEditDetails_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnEditDetails.Click
        ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        EditColumnsDetails(usrGridEXActivities.CurrentGridEXColumn, False)
    End Sub

    ''' <summary>
    ''' Same editor, with True to add a new column starting from the current one.
    ''' </summary>
    Private Sub mnuColumnsAddNew_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColumnsAddNew.Click
        ContextMenuColumns.Close()
        System.Windows.Forms.Application.DoEvents()
        EditColumnsDetails(usrGridEXActivities.CurrentGridEXColumn, True)

    End Sub

    ''' <summary>
    ''' Enables every rule in the filter panel named by the menu item's tag. Both sides are
    ''' upper-cased, so the tag's case does not matter.
    ''' </summary>
    Private Sub mnuSelectAll1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectAll1.Click

        Select Case sender.tag.ToString.ToUpper

            Case "GridEXColorRules".ToUpper

                ' Rules are enabled by storing the string "TRUE" in isEnabled, not a Boolean.
                For Each oDataRow As DataRow In Me.oDSTasksColorsRules.Tables.Item("Rules").Rows
                    oDataRow.Item("isEnabled") = "TRUE"
                Next

                ' The file is written with its schema so column types survive a reload. Color
                ' rules have no separate bind step and only refresh the list.
                Me.oDSTasksColorsRules.WriteXml(PreferencesTLP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
                RefreshTaskListPlus()

            ' The date range and events panels have no select-all action.
            Case "GridEXDateRange".ToUpper

            Case "GridEXEvents".ToUpper

            Case "GridEX_Tasks".ToUpper

                For Each oDataRow As DataRow In Me.oDSTasksTypes.Tables.Item("Rules").Rows
                    oDataRow.Item("isEnabled") = "TRUE"
                Next

                Me.oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, XmlWriteMode.WriteSchema)
                ' The types panel is rebound from the file just written, so what is shown matches
                ' what was saved.
                Me.BindTypes(PreferencesTLP.xmlFileNameTaskTypes)

                Me.RefreshTaskListPlus()

            Case "GridEXPriorities".ToUpper

                For Each oDataRow As DataRow In Me.oDSTasksPriorities.Tables.Item("Rules").Rows
                    oDataRow.Item("isEnabled") = "TRUE"
                Next

                Me.oDSTasksPriorities.WriteXml(PreferencesTLP.xmlFileNameTaskPriorities, XmlWriteMode.WriteSchema)
                ' Priorities follow the same pattern: save, rebind from the saved file, then
                ' refresh.
                BindPriorities(PreferencesTLP.xmlFileNameTaskPriorities)

                RefreshTaskListPlus()

            Case "GridEXAvailUsers".ToUpper

                For Each oDataRow As DataRow In Me.oDSTasksAvailUsers.Tables.Item("Rules").Rows
                    oDataRow.Item("isEnabled") = "TRUE"
                Next

                Me.oDSTasksAvailUsers.WriteXml(PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
                ' Available users are saved, rebound and refreshed in the same way.
                Me.BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
                Me.RefreshTaskListPlus()

            Case "GridEXOptions".ToUpper
                For Each oDataRow As DataRow In Me.oDSTasksOptions.Tables.Item("Rules").Rows
                    oDataRow.Item("isEnabled") = "TRUE"
                Next
                ' Task options are persisted to their own XML file and rebound before the list
                ' reloads.
                Me.oDSTasksOptions.WriteXml(PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
                Me.BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
                Me.RefreshTaskListPlus()

        End Select
    End Sub

#End Region

End Class
