' Handles the task list view's menu and toolbar events: clearing and reloading the selector grids,
' fitting toolbar labels to the bar's width, refreshing when the view becomes visible, and opening
' dialogs for layouts, color rules, columns, sorting, grouping, appearance, printing and export.
' Selector commands are routed by the sender's Tag, which names the grid they act on. A branch
' that changes rules edits that grid's rule DataSet, writes it to its XML preferences file with
' schema, rebinds the grid from that file, and then calls RefreshTaskListPlus so the task grid
' shows the change. Dialog helpers pass the activities grid and PreferencesTLP to a form, then
' store the results in PreferencesTLP and refresh. Event handlers are detached while work runs
' that could re-enter them.
Imports DevExpress.XtraPivotGrid
Imports DevComponents.DotNetBar
Imports Gallanex
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Preferences_Calendar
Imports Gallanex.Common.Classes.Preferences_UI
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports System.Drawing.Printing
Imports Act.Framework.Database
Imports Janus.Windows.GridEX.EditControls
Imports Gallanex.Common.Classes.ACTData
Imports Act.Framework.Collections
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports System.Reflection
Imports Janus.Data
Imports Act.Framework.Activities

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl
#Region "GridEx Menu"

    ''' <summary>
    ''' Tags are compared case-insensitively because both sides are upper-cased. Each rule's
    ''' isEnabled is set to the string "FALSE", not a Boolean. A Tag that matches no case changes
    ''' nothing.
    ''' </summary>
    Private Sub mnuSelectNone_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectNone.Click
        Select Case sender.tag.ToString.ToUpper

            ' Color rules are saved and the list refreshed without rebinding, so GridEXColorRules
            ' keeps its current binding.
            Case "GridEXColorRules".ToUpper
                For Each oRule As DataRow In oDSTasksColorsRules.Tables("Rules").Rows
                    oRule.Item("isEnabled") = "FALSE"
                Next
                ' WriteSchema stores the table schema with the rows, so the file reloads with the
                ' same columns and types.
                oDSTasksColorsRules.WriteXml(PreferencesTLP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
                RefreshTaskListPlus()

            ' The date-range and events selectors have no select-none action; their commands fall
            ' through with no change.
            Case "GridEXDateRange".ToUpper

            Case "GridEXEvents".ToUpper

            Case "GridEX_Tasks".ToUpper
                For Each oRule As DataRow In oDSTasksTypes.Tables("Rules").Rows
                    oRule.Item("isEnabled") = "FALSE"
                Next
                oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, XmlWriteMode.WriteSchema)
                ' Rebinding after the write reloads the grid from the file just saved, so grid and
                ' file agree before the list refreshes.
                BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
                RefreshTaskListPlus()
            Case "GridEXPriorities".ToUpper
                For Each oRule As DataRow In oDSTasksPriorities.Tables("Rules").Rows
                    oRule.Item("isEnabled") = "FALSE"
                Next
                oDSTasksPriorities.WriteXml(PreferencesTLP.xmlFileNameTaskPriorities, XmlWriteMode.WriteSchema)
                BindPriorities(PreferencesTLP.xmlFileNameTaskPriorities)
                RefreshTaskListPlus()
            Case "GridEXAvailUsers".ToUpper
                For Each oRule As DataRow In oDSTasksAvailUsers.Tables("Rules").Rows
                    oRule.Item("isEnabled") = "FALSE"
                Next
                oDSTasksAvailUsers.WriteXml(PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
                BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
                RefreshTaskListPlus()
            Case "GridEXOptions".ToUpper
                For Each oRule As DataRow In oDSTasksOptions.Tables("Rules").Rows
                    oRule.Item("isEnabled") = "FALSE"
                Next
                oDSTasksOptions.WriteXml(PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
                BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
                RefreshTaskListPlus()
        End Select
    End Sub

    ''' <summary>
    ''' When the dialog leaves the date-range row unchanged, the list is refreshed directly.
    ''' Otherwise the main date-range grid is moved to the dialog's row and no direct refresh is
    ''' made here.
    ''' </summary>
    Private Sub mnuSelectMultiple_click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectMultiple.Click
        Try
            Dim oSelectMultiple As New frmSelectMultiplesTLP(Me, PreferencesTLP)
            oSelectMultiple.ShowDialog()
            If GridEXDateRange.Row = oSelectMultiple.GridEX_DateRange.Row Then
                RefreshTaskListPlus()
            Else
                GridEXDateRange.Row = oSelectMultiple.GridEX_DateRange.Row
            End If
            ' Dispose comes after the dialog's GridEX_DateRange row has been read, because that
            ' row is read from the dialog's own control.
            oSelectMultiple.Dispose()
        Catch ex As Exception
            LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the targeted selector from its XML file and then refreshes the list. Color rules
    ''' only refresh the list, because nothing is rebound for them here.
    ''' </summary>
    Private Sub mnuSelectorRefresh_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectorRefresh.Click

        Select Case sender.tag.ToString.ToUpper
            Case "GridEXColorRules".ToUpper
                RefreshTaskListPlus()
            Case "GridEXDateRange".ToUpper
                BindDateRange(PreferencesTLP.xmlFileNameTaskDates, True)
                RefreshTaskListPlus()
            Case "GridEXEvents".ToUpper
                BindEvents(PreferencesTLP.xmlFileNameTaskEvents)
                RefreshTaskListPlus()
            Case "GridEX_Tasks".ToUpper
                BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
                RefreshTaskListPlus()
            Case "GridEXPriorities".ToUpper
                BindPriorities(PreferencesTLP.xmlFileNameTaskPriorities)
                RefreshTaskListPlus()
            Case "GridEXAvailUsers".ToUpper
                BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
                RefreshTaskListPlus()
            Case "GridEXOptions".ToUpper
                ' Options are the one case where the saved file is deleted first, so
                ' BindTaskOptions starts with no saved options file.
                If IO.File.Exists(PreferencesTLP.xmlFileNameTaskOptions) Then
                    IO.File.Delete(PreferencesTLP.xmlFileNameTaskOptions)
                End If
                BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
                RefreshTaskListPlus()
        End Select
    End Sub

    ''' <summary>
    ''' Switches toolbar commands to text-only as the bar narrows; the width limits add up. Example:
    ''' at width 950, the limits 1150, 1100 and 1000 apply, so Help, Print, Export, Refresh, Options
    ''' and GroupBy show text, while Query, Columns, Documents and Color keep their default style.
    ''' </summary>
    Private Sub uiTaskListToolbar_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ' The handler is detached while styles change, because a style change can resize the
            ' bar and raise this event again.
            RemoveHandlersToolbar()
            RemoveHandler uiTaskListToolbarExtended.Resize, AddressOf uiTaskListToolbar_Resize
            ' Every command is first reset to Default, so widening the bar restores styles the
            ' limits below no longer require.
            mnuHelp1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
            mnuPrint.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
            mnuExport2Excel.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
            mnuRefreshTasks.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
            mnuOptions1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
            mnuGroupBy.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
            mnuQuery1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
            mnuColumns1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
            mnuQuery1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
            mnuDocuments1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default
            mnuColor2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Default

            ' The sender is cast to UICommandBar; a failed cast lands in the empty Catch, and
            ' Finally still reattaches the handler.
            Dim lWidth As Integer = CType(sender, Janus.Windows.UI.CommandBars.UICommandBar).Width
            If lWidth < 1150 Then
                mnuHelp1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
            End If
            If lWidth < 1100 Then
                mnuPrint.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
                mnuExport2Excel.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
                mnuRefreshTasks.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
            End If
            If lWidth < 1000 Then
                mnuOptions1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
                mnuGroupBy.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
            End If
            If lWidth < 900 Then

                mnuQuery1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
                mnuColumns1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
            End If
            If lWidth < 800 Then
                mnuQuery1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
                mnuDocuments1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
                mnuColor2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
            End If
        Catch ex As Exception

        Finally
            ' Finally reattaches the handler on success or failure, so the toolbar keeps reacting
            ' to later resizes.
            AddHandlersToolbar()
        End Try

    End Sub

    ''' <summary>
    ''' Removing first keeps the handler attached at most once, even when this is called repeatedly;
    ''' RemoveHandler does nothing if the handler is not attached.
    ''' </summary>
    Private Sub AddHandlersToolbar()
        RemoveHandlersToolbar()
        AddHandler uiTaskListToolbarExtended.Resize, AddressOf uiTaskListToolbar_Resize
    End Sub
    Private Sub RemoveHandlersToolbar()
        RemoveHandler uiTaskListToolbarExtended.Resize, AddressOf uiTaskListToolbar_Resize
    End Sub
    ''' <summary>
    ''' Refreshes only in List mode, when the host's current view is the detail view for this
    ''' control's entity tab and the control is visible. Example: List mode, the Companies tab and
    ''' "Act.UI.ICompanyDetailView" with Visible true lead to a refresh. Detail mode never refreshes
    ''' here.
    ''' </summary>
    Private Sub usrViewGeneric_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Dim lTestForEntityMode As Boolean = False
        Try
            ' Before a host application is attached, no view name can be read, so the handler
            ' leaves at once.
            If HostApplication Is Nothing Then Exit Sub
            lTestForEntityMode = False
            Dim cCurrentViewName As String = HostApplication.CurrentViewName

            Select Case EntityViewMode
                Case Utilities.GallanexEnumorators.EntityViewMode.Detail
                Case Utilities.GallanexEnumorators.EntityViewMode.List
                    Select Case EntityTabMode
                        Case Utilities.GallanexEnumorators.EntityTabMode.Contacts
                            If cCurrentViewName = "Act.UI.IContactDetailView" Then
                                lTestForEntityMode = True
                            End If
                        Case Utilities.GallanexEnumorators.EntityTabMode.Companies
                            If cCurrentViewName = "Act.UI.ICompanyDetailView" Then
                                lTestForEntityMode = True
                            End If
                        Case Utilities.GallanexEnumorators.EntityTabMode.Groups
                            If cCurrentViewName = "Act.UI.IGroupDetailView" Then
                                lTestForEntityMode = True
                            End If
                        Case Utilities.GallanexEnumorators.EntityTabMode.Opportunity
                            If cCurrentViewName = "Act.UI.IOpportunityDetailView" Then
                                lTestForEntityMode = True
                            End If
                    End Select
            End Select
            If lTestForEntityMode And Me.Visible Then
                ' Host handlers are detached for the refresh so that host events raised during it
                ' are not handled partway through, then reattached.
                RemoveHostAppplicationHandlers()
                RefreshTaskList()
                AddHostAppplicationHandlers()
            End If
        Catch ex As Exception
            LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' DirectoryInfo.Exists returns False for a path that does not exist or that names a file
    ''' rather than a directory.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim Folder As System.IO.DirectoryInfo
        Folder = New System.IO.DirectoryInfo(FolderPath)
        Return Folder.Exists
    End Function

#End Region

    ''' <summary>
    ''' Allow must be exactly "TRUE" to enable editing; any other text, including "true", makes the
    ''' grid read-only. AllowEdit is set before the host and logon checks, so it applies even when
    ''' no framework is available.
    ''' </summary>
    Private Sub Gridex_AllowEdit(ByVal Allow As String)

        Try
            If Allow = "TRUE" Then
                Me.usrGridEXActivities.GridExActivities.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            Else
                Me.usrGridEXActivities.GridExActivities.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
            End If

            If HostApplication Is Nothing Then Exit Sub
            If HostFramework.IsLoggedOn = False Then Exit Sub
            ' When EditHyperLinksON is "TRUE", column types are left as they are. Otherwise
            ' ScheduledWith, URL and e-mail columns become plain text while editing is allowed and
            ' links while it is not.
            If Not PreferencesTLP.GetValue("EditHyperLinksON") = "TRUE" Then
                Dim oFieldDescriptors() As DBFieldDescriptor = HostFramework.Activities.GetFieldDescriptors
                For i As Integer = 0 To oFieldDescriptors.Length - 1
                    ' Each DBFieldDescriptor is assigned to an ActivityFieldDescriptor variable to
                    ' reach ACTFieldType; this needs the runtime descriptors to be of that type.
                    Dim oFieldDescriptor As ActivityFieldDescriptor = oFieldDescriptors(i)
                    For Each column As GridEXColumn In Me.usrGridEXActivities.GridExActivities.RootTable.Columns()
                        If column.DataMember = "ScheduledWith" Then
                            If Allow = "TRUE" Then
                                column.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                            Else
                                column.ColumnType = Janus.Windows.GridEX.ColumnType.Link
                            End If
                        End If

                        ' Descriptors are matched to grid columns by comparing the field's Name
                        ' with the column Key.
                        If oFieldDescriptor.Name() = column.Key() Then
                            ' Only change the grid column to a link if its a hyperlink or email
                            ' GridEXPopupEdit (the textbox with [...] button) looks best for
                            ' these other data types, so don't change them to links.  
                            Select Case oFieldDescriptor.ACTFieldType
                                Case FieldDataType.Url, _
                                     FieldDataType.Email
                                    If Allow = "TRUE" Then
                                        column.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                    Else
                                        column.ColumnType = Janus.Windows.GridEX.ColumnType.Link
                                    End If

                            End Select
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Try

    End Sub
    ''' <summary>
    ''' Export permission is checked through the framework's feature manager before anything is
    ''' written.
    ''' </summary>
    Private Sub GridExExportClick()

        Try
            If Not HostFramework.Features.IsAllowed(Act.Framework.Features.FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) Then
                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If
            Dim cMessage As String = ""
            ' Export's return value is opened only when it names an existing file; Process.Start
            ' then opens it with the shell's default program for that file type. Any other string
            ' is ignored.
            cMessage = Export(Me.usrGridEXActivities.GridExActivities, oDSTasks)
            If System.IO.File.Exists(cMessage) Then
                System.Diagnostics.Process.Start(cMessage)
            End If
        Catch ex As Exception
            LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' The current layout is saved first, so the dialog works with the grid's present state and a
    ''' cancelled dialog reloads that same state.
    ''' </summary>
    Private Sub OpenSelectLayouts(ByVal lAddingNew As Boolean)
        GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode), Me.usrGridEXActivities.GridExActivities)
        Try
            Dim oGridLayouts As New frmLayoutsTLP(Me, PreferencesTLP, lAddingNew, Me.usrGridEXActivities.GridExActivities)

            If oGridLayouts.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The selected list item plus ".Layout" becomes the current layout for this
                ' EntityViewMode. Example: selecting "Standard" stores "Standard.Layout", which is
                ' then loaded into the activities and invitations grids and saved as the
                ' "CurrentLayout" preference.
                PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode) = oGridLayouts.ListBox1.SelectedItem + ".Layout"
                GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode), "", Me.usrGridEXActivities.GridExActivities, HostFramework, "", ACTTableName.Activity, EntityManagerProject)
                GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode), "", Me.usrGridEXInvitations.GridEX_Invitations, HostFramework, "", ACTTableName.Activity, EntityManagerProject)
                GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode), "", Me.usrGridEXInvitations.GridEX_Invitations, HostFramework, "", ACTTableName.Activity, EntityManagerProject)
                PreferencesTLP.SetValue("CurrentLayout", PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode))

            Else
                GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode), "", Me.usrGridEXActivities.GridExActivities, HostFramework, "", ACTTableName.Activity, EntityManagerProject)
            End If
            oGridLayouts.Close()
            ' A refresh follows when no tasks are loaded yet, or when the loaded layout shows any
            ' column of the first child table.
            If oDSTasks.Tables("Tasks").Rows.Count = 0 Then
                RefreshTaskListPlus()
            Else
                If Not Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables.Count = 0 Then
                    For Each oColumn As Janus.Windows.GridEX.GridEXColumn In Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables(0).Columns
                        If oColumn.Visible Then
                            RefreshTaskListPlus()
                            Exit For
                        End If
                    Next
                End If
            End If
            ' When the loaded layout carries a filter, the query panel is updated to reflect it.
            If Not Me.usrGridEXActivities.GridExActivities.RootTable.FilterApplied Is Nothing Then
                UpdateQueryPanelUI(False)
            End If
        Catch ex As Exception
            LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Try
    End Sub
    Private Sub ShowLookupRules(ByVal cFilename As String, ByVal CurrentRow As Integer, ByVal FirstRow As Integer)

    End Sub
    ''' <summary>
    ''' The form receives the color-rule list, the activities grid, the row positions, the rule
    ''' DataSet and the color-rule file name (as TableNameRule). Afterwards the color grid is
    ''' rebound from that file, so changes the form saved there appear in it.
    ''' </summary>
    Private Sub ShowColorRules(ByVal CurrentRow As Integer, ByVal FirstRow As Integer)
        Try
            Dim oRules As New frmRulesTLP(PreferencesTLP)
            oRules.AryConditions = Me.GridEXColorRules.DataSource
            oRules.oGrid = Me.usrGridEXActivities.GridExActivities
            oRules.CurrentRow = CurrentRow
            oRules.FirstRow = FirstRow
            oRules.oDataSetRule = oDSTasksColorsRules
            oRules.TableNameRule = PreferencesTLP.xmlFileNameColorRules
            oRules.ShowFormatConditionsForm(Me.usrGridEXActivities.GridExActivities.RootTable)
            BindColorsGridEx(PreferencesTLP.xmlFileNameColorRules, True)
        Catch ex As Exception
            LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Try
    End Sub
    ''' <summary>
    ''' The context menu is closed and grid handlers are detached while the column chooser changes
    ''' the activities grid. Handlers are reattached before the cancel check, so both outcomes
    ''' restore them; only a confirmed dialog refreshes.
    ''' </summary>
    Private Sub GridExShowFields()
        Try
            ContextMenuACT.Close()
            Me.usrGridEXActivities.GridEXRemoveHandlers()

            Dim frmSelectColumns As New frmSelectColumnsTaskList(HostApplication, HostFramework, Me.usrGridEXActivities.GridExActivities, EntityNameProject, Nothing)
            frmSelectColumns.pnlOptionsVisible = False
            frmSelectColumns.btnOptionsVisible = False
            Dim lCancelled As Boolean = frmSelectColumns.ShowDialog() = Windows.Forms.DialogResult.Cancel
            Me.usrGridEXActivities.GridEXAddHandlers()
            If lCancelled Then Exit Sub
            RefreshTaskListPlus()
        Catch ex As Exception
            LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Try
    End Sub
    ''' <summary>
    ''' The standard event-handler signature lets this be wired directly to a command's event; it
    ''' prints the activities grid with the current database.
    ''' </summary>
    Friend Sub GridExPrintPreview(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            PrintPreview(HostApplication, Me.usrGridEXActivities.GridExActivities, PreferencesTLP, HostFramework.CurrentDatabase)
        Catch ex As Exception
            LogError.Write(ex, System.Reflection.MethodInfo.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' PullContactFields counts as on only when the preference is exactly "TRUE". The display list
    ''' is upper-cased before it reaches the dialog, which is shown against the activities grid and
    ''' owned by the parent form.
    ''' </summary>
    Private Sub GridExShowSort()
        Dim oSortDialog As frmSort
        Dim lPullContactFields As Boolean = IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False)
        Dim cTableContactsFieldsDisplay As String = PreferencesTLP.GetValue("DisplayContactFields").ToString.ToUpper
        oSortDialog = New frmSort(ACTData.ACTTableName.Activity, lPullContactFields, cTableContactsFieldsDisplay)
        oSortDialog.ShowDialog(Me.usrGridEXActivities.GridExActivities, Me.ParentForm)
    End Sub

    ''' <summary>
    ''' Same contact-field preferences as the sort dialog, passed to the group-by dialog for the
    ''' activities grid.
    ''' </summary>
    Private Sub GridExShowGroupBy()

        Dim oGroupByDialog As frmGroupBy
        Dim lPullContactFields As Boolean = IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False)
        Dim cDisplayContactFields As String = PreferencesTLP.GetValue("DisplayContactFields").ToString.ToUpper
        oGroupByDialog = New frmGroupBy("ACTIVITY ", lPullContactFields, cDisplayContactFields)
        oGroupByDialog.ShowDialog(Me.usrGridEXActivities.GridExActivities, Me.ParentForm)
    End Sub

    ''' <summary>
    ''' Column editing is handed to GridExColumnEdit for the activity table; lAddNew does not affect
    ''' the call.
    ''' </summary>
    Private Sub EditColumnsDetails(ByVal column As GridEXColumn, ByVal lAddNew As Boolean)
        GridExColumnEdit(HostApplication, HostFramework, ACTTableName.Activity, Nothing, column)
    End Sub

    ''' <summary>
    ''' The grid's flags are passed as upper-cased ToString text: GroupByBoxVisible gives "TRUE" or
    ''' "FALSE", and TotalRow, an InheritableBoolean, can also give "DEFAULT". The dialog's result
    ''' is not checked, so the values it holds are applied and saved whether it closes by OK or
    ''' Cancel.
    ''' </summary>
    Private Sub OpenAppearance()
        Try
            Dim oAppearance As New frmAppearance
            oAppearance.Grid = Me.usrGridEXActivities.GridExActivities
            oAppearance.AutoRefresh = PreferencesTLP.GetValue("TaskList.AutoRefresh")
            oAppearance.AutoRefreshMinutes = PreferencesTLP.GetValue("TaskList.AutoRefreshMinutes")
            oAppearance.EditHyperLinksON = PreferencesTLP.GetValue("EditHyperLinksON")

            oAppearance.ShowGroupByheader = Me.usrGridEXActivities.GridExActivities.GroupByBoxVisible.ToString.ToUpper
            oAppearance.ShowTotalRow = Me.usrGridEXActivities.GridExActivities.TotalRow.ToString.ToUpper
            oAppearance.ShowDialog()
            ' Only an exact "TRUE" from the dialog turns a setting on; any other text turns it
            ' off.
            Me.usrGridEXActivities.GridExActivities.GroupByBoxVisible = IIf(oAppearance.ShowGroupByheader = "TRUE", True, False)
            If oAppearance.ShowTotalRow = "TRUE" Then
                Me.usrGridEXActivities.GridExActivities.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True
            Else
                Me.usrGridEXActivities.GridExActivities.TotalRow = Janus.Windows.GridEX.InheritableBoolean.False
            End If
            ' FilterModeStyle is saved from the dialog even though it is not set before the dialog
            ' opens, so the stored value is whatever the dialog holds.
            PreferencesTLP.SetValue("TaskList.AutoRefreshMinutes", oAppearance.AutoRefreshMinutes)
            PreferencesTLP.SetValue("TaskList.AutoRefresh", oAppearance.AutoRefresh)
            PreferencesTLP.SetValue("FilterModeStyle", oAppearance.FilterModeStyle)
            PreferencesTLP.SetValue("EditHyperLinksON", oAppearance.EditHyperLinksON)
            RefreshTaskListPlus()
        Catch ex As Exception
            LogError.Write(ex, "UsrGridEx:mnuActions_Appearances_click")

        End Try
    End Sub


End Class 'UsrViewTasklist
