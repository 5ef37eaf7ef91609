' Handles the task list view's selector grids, toolbar and grid option dialogs. The Select None
' and Refresh menus work on whichever selector grid last stored its name in the menu Tag. Select
' None clears every rule's isEnabled flag, writes the dataset back to the XML file named in
' PreferencesTLP, rebinds the selector from that file and refreshes. Refresh rebinds the selector
' from its file and refreshes. The dialog helpers act on usrGridEXActivities.GridExActivities and
' save their choices through PreferencesTLP before calling RefreshTaskListPlus.
Imports System.Data.OleDb
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework.ComponentModel
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Gallanex.Common.UI
Imports Gallanex.UI.Mail
Imports Gallanex.Common.DocEngine
Imports Act.Framework.Activities
Imports System.IO
Imports Gallanex.Common.WebService
Imports Microsoft.Win32

Partial Public Class UsrViewTaskList
    Inherits UserControl

    ''' <summary>
    ''' The Tag set by a right-click handler picks the selector; both sides are uppercased, so the
    ''' match ignores case. A Tag that matches none of the branches does nothing.
    ''' </summary>
    Private Sub mnuSelectNone_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectNone.Click
        Dim sTag As String = sender.tag.ToString.ToUpper
        If sTag = "GridEXColorRules".ToUpper Then
            'gridexcolorrules
            For Each rw As DataRow In oDSTasksColorsRules.Tables("Rules").Rows
                ' isEnabled is stored as the string "FALSE", not a Boolean, and is cleared on
                ' every rule row.
                rw.Item("isEnabled") = "FALSE"
            Next
            ' Writing with the schema keeps column types in the file when it is read back. Color
            ' rules are not rebound here, only refreshed.
            oDSTasksColorsRules.WriteXml(PreferencesTLP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
            RefreshTaskListPlus()
        ElseIf sTag = "GridEXDateRange".ToUpper Then
            ' The date range and events selectors have no "none" action, so nothing is written or
            ' refreshed for them.
            Exit Sub
        ElseIf sTag = "GridEXEvents".ToUpper Then
            Exit Sub
        ElseIf sTag = "GridEX_Tasks".ToUpper Then
            For Each rw As DataRow In oDSTasksTypes.Tables("Rules").Rows
                rw.Item("isEnabled") = "FALSE"
            Next
            oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, XmlWriteMode.WriteSchema)
            ' Rebinding from the file just written makes the grid show the cleared flags as read
            ' back from disk before the task list is refreshed.
            BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
            RefreshTaskListPlus()
        ElseIf sTag = "GridEXPriorities".ToUpper Then
            For Each rw As DataRow In oDSTasksPriorities.Tables("Rules").Rows
                rw.Item("isEnabled") = "FALSE"
            Next
            oDSTasksPriorities.WriteXml(PreferencesTLP.xmlFileNameTaskPriorities, XmlWriteMode.WriteSchema)
            BindPriorities(PreferencesTLP.xmlFileNameTaskPriorities)
            RefreshTaskListPlus()
        ElseIf sTag = "GridEXAvailUsers".ToUpper Then
            For Each rw As DataRow In oDSTasksAvailUsers.Tables("Rules").Rows
                rw.Item("isEnabled") = "FALSE"
            Next
            oDSTasksAvailUsers.WriteXml(PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
            BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
            RefreshTaskListPlus()
        ElseIf sTag = "GridEXOptions".ToUpper Then
            For Each rw As DataRow In oDSTasksOptions.Tables("Rules").Rows
                rw.Item("isEnabled") = "FALSE"
            Next
            oDSTasksOptions.WriteXml(PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
            BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
            RefreshTaskListPlus()
        End If
    End Sub
    Private Sub mnuSelectMultiple_click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectMultiple.Click
        Try
            ' The multiple-selection dialog is modal, so the date range comparison below runs only
            ' after it closes.
            Dim frm As New frmSelectMultiplesTLP(Me, PreferencesTLP)
            CType(frm, Form).ShowDialog()
            ' If the dialog left the same date range row selected, the list is refreshed here.
            ' Otherwise the new row is assigned to the selector grid and no refresh is called from
            ' this method.
            If GridEXDateRange.Row = frm.GridEX_DateRange.Row Then
                RefreshTaskListPlus()
            Else
                GridEXDateRange.Row = frm.GridEX_DateRange.Row
            End If
            frm.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "mnuSelectMultiple_click")
        End Try
    End Sub
    ''' <summary>
    ''' Each branch reloads its selector from the preference file before refreshing. Color rules are
    ''' only refreshed.
    ''' </summary>
    Private Sub mnuSelectorRefresh_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectorRefresh.Click
        Dim sTag As String = sender.tag.ToString.ToUpper
        If sTag = "GridEXColorRules".ToUpper Then
            'gridexcolorrules
            RefreshTaskListPlus()
        ElseIf sTag = "GridEXDateRange".ToUpper Then
            BindDateRange(PreferencesTLP.xmlFileNameTaskDates, True)
            RefreshTaskListPlus()
        ElseIf sTag = "GridEXEvents".ToUpper Then
            BindEvents(PreferencesTLP.xmlFileNameTaskEvents)
            RefreshTaskListPlus()
        ElseIf sTag = "GridEX_Tasks".ToUpper Then
            BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
            RefreshTaskListPlus()
        ElseIf sTag = "GridEXPriorities".ToUpper Then
            'gridexpriorities
            BindPriorities(PreferencesTLP.xmlFileNameTaskPriorities)
            RefreshTaskListPlus()
        ElseIf sTag = "GridEXAvailUsers".ToUpper Then
            BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
            RefreshTaskListPlus()
        ElseIf sTag = "GridEXOptions".ToUpper Then
            ' For options, the saved file is deleted before binding, so stored option choices are
            ' discarded. The other selectors reload their saved files.
            If File.Exists(PreferencesTLP.xmlFileNameTaskOptions) Then
                File.Delete(PreferencesTLP.xmlFileNameTaskOptions)
            End If
            BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
            RefreshTaskListPlus()
        End If
    End Sub
    ''' <summary>
    ''' Detaching the Resize handler while styles change keeps style changes that resize the bar
    ''' from re-entering this method. Finally always reattaches it, even after a swallowed
    ''' exception.
    ''' </summary>
    Private Sub uiTaskListToolbar_Resize(sender As Object, e As EventArgs)
        ' This event handler will handle the situation when Toolbar is added on top of UI unit
        Try
            RemoveHandlersToolbar()
            RemoveHandler uiTaskListToolbarExtended.Resize, AddressOf uiTaskListToolbar_Resize

            ' Every command is reset to Default first, so widening the bar brings labels back
            ' before the width thresholds are applied again.
            mnuHelp1.CommandStyle = CommandStyle.Default
            mnuPrint.CommandStyle = CommandStyle.Default
            mnuExport2Excel.CommandStyle = CommandStyle.Default
            mnuRefreshTasks.CommandStyle = CommandStyle.Default
            mnuOptions1.CommandStyle = CommandStyle.Default
            mnuGroupBy.CommandStyle = CommandStyle.Default
            mnuQuery1.CommandStyle = CommandStyle.Default
            mnuColumns1.CommandStyle = CommandStyle.Default
            mnuQuery1.CommandStyle = CommandStyle.Default
            mnuDocuments1.CommandStyle = CommandStyle.Default
            mnuColor2.CommandStyle = CommandStyle.Default

            ' The thresholds add up as width shrinks. Example: width 950 is below 1150, 1100 and
            ' 1000, so Help, Print, Export, Refresh, Options and Group By show only images, while
            ' Query, Columns, Documents and Color keep the default style.
            Dim Width As Integer = CType(sender, Janus.Windows.UI.CommandBars.UICommandBar).Width
            If Width < 1150 Then
                mnuHelp1.CommandStyle = CommandStyle.Image
            End If
            If Width < 1100 Then
                mnuPrint.CommandStyle = CommandStyle.Image
                mnuExport2Excel.CommandStyle = CommandStyle.Image
                mnuRefreshTasks.CommandStyle = CommandStyle.Image
            End If
            If (Width < 1000) Then
                mnuOptions1.CommandStyle = CommandStyle.Image
                mnuGroupBy.CommandStyle = CommandStyle.Image
            End If
            If (Width < 900) Then
                mnuQuery1.CommandStyle = CommandStyle.Image
                mnuColumns1.CommandStyle = CommandStyle.Image
            End If
            If (Width < 800) Then
                mnuQuery1.CommandStyle = CommandStyle.Image
                mnuDocuments1.CommandStyle = CommandStyle.Image
                mnuColor2.CommandStyle = CommandStyle.Image
            End If
        Catch ex As Exception

        Finally
            AddHandlersToolbar()
        End Try
    End Sub
    ''' <summary>
    ''' Removing first keeps at most one subscription, because RemoveHandler on a handler that is
    ''' not attached does nothing. Repeated calls therefore never stack handlers.
    ''' </summary>
    Private Sub AddHandlersToolbar()
        RemoveHandlersToolbar()
        AddHandler uiTaskListToolbarExtended.Resize, AddressOf uiTaskListToolbar_Resize

    End Sub
    Private Sub RemoveHandlersToolbar()
        RemoveHandler uiTaskListToolbarExtended.Resize, AddressOf uiTaskListToolbar_Resize

    End Sub
    ''' <summary>
    ''' VisibleChanged fires on both showing and hiding, so reloading also requires Me.Visible to be
    ''' true.
    ''' </summary>
    Private Sub usrViewGeneric_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' This event handler will update task list information
        Try
            If HostApplication Is Nothing Then
                Exit Sub
            End If
            Dim lReload As Boolean = False
            Dim HostViewName As String = HostApplication.CurrentViewName

            ' Only Tab mode can reload, and only when the host's current view name matches the
            ' entity tab mode. Window mode and the Project tab never set lReload.
            Select Case EntityViewMode
                Case Is = GallanexEnumorators.EntityViewMode.Window
                Case Is = GallanexEnumorators.EntityViewMode.Tab
                    Select Case EntityTabMode
                        Case Is = GallanexEnumorators.EntityTabMode.Contact
                            If HostViewName = "Act.UI.IContactDetailView" Then
                                lReload = True
                            End If
                        Case Is = GallanexEnumorators.EntityTabMode.Company
                            If HostViewName = "Act.UI.ICompanyDetailView" Then
                                lReload = True
                            End If
                        Case Is = GallanexEnumorators.EntityTabMode.Group
                            If HostViewName = "Act.UI.IGroupDetailView" Then
                                lReload = True
                            End If
                        Case Is = GallanexEnumorators.EntityTabMode.Opportunity
                            If HostViewName = "Act.UI.IOpportunityDetailView" Then
                                lReload = True
                            End If
                        Case Is = GallanexEnumorators.EntityTabMode.Project
                    End Select
            End Select
            If lReload And Me.Visible Then
                ' Host application handlers are detached for the duration of RefreshTaskList and
                ' attached again after it.
                RemoveHostAppplicationHandlers()
                RefreshTaskList()
                AddHostAppplicationHandlers()
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrViewGeneric_VisibleChanged")
        End Try
    End Sub

    ''' <summary>
    ''' DirectoryInfo.Exists returns False both for a missing path and for a path that names a file.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim dir As New DirectoryInfo(FolderPath)
        Return dir.Exists
    End Function
    ''' <summary>
    ''' Allow is compared with the string "TRUE", and any other value counts as false. AllowEdit is
    ''' set before the early exits, so it applies even when no host or login is present.
    ''' </summary>
    Private Sub Gridex_AllowEdit(ByVal Allow As String)

        Dim oFields() As Act.Framework.ComponentModel.DBFieldDescriptor
        Dim act_fld As ActivityFieldDescriptor
        Try
            usrGridEXActivities.GridExActivities.AllowEdit = CType(IIf(Allow = "TRUE", Janus.Windows.GridEX.InheritableBoolean.True, Janus.Windows.GridEX.InheritableBoolean.False), InheritableBoolean)
            If HostApplication Is Nothing Then
                Exit Sub
            End If
            If Not HostFramework.IsLoggedOn Then Exit Sub
            ' With EditHyperLinksON set to "TRUE", hyperlink columns keep their current type.
            ' Otherwise they become Text while editing is allowed and Link while it is not.
            If PreferencesTLP.GetValue("EditHyperLinksON") = "TRUE" Then Exit Sub
            oFields = HostFramework.Activities.GetFieldDescriptors
            Dim iFld As Integer = 0
            ' Each activity field descriptor is checked against every grid column, so the
            ' ScheduledWith column is reset on each outer pass. The work grows with fields times
            ' columns.
            While iFld <= oFields.Length - 1
                ' Every descriptor is cast to ActivityFieldDescriptor. A failed cast is caught and
                ' logged, and the remaining fields are then skipped.
                act_fld = CType(oFields(iFld), Act.Framework.Activities.ActivityFieldDescriptor)
                For Each oColumn As Janus.Windows.GridEX.GridEXColumn In usrGridEXActivities.GridExActivities.RootTable.Columns
                    If oColumn.DataMember = "ScheduledWith" Then
                        oColumn.ColumnType = CType(IIf(Allow = "TRUE", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.ColumnType.Link), Janus.Windows.GridEX.ColumnType)
                    End If
                    If act_fld.Name = oColumn.Key Then
                        Select Case act_fld.ACTFieldType
                            Case FieldDataType.Text_Hyperlink, FieldDataType.Company_Hyperlink
                                oColumn.ColumnType = CType(IIf(Allow = "TRUE", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.ColumnType.Link), Janus.Windows.GridEX.ColumnType)
                        End Select
                    End If
                Next
                iFld = iFld + 1
            End While
        Catch ex As Exception
            LogError.Write(ex, "Gridex_AllowEdit")
        End Try
    End Sub
    Private Sub GridExExportClick()
        Try
            ' Export is refused unless the DataExchange_ExportToExcel_ListViewsOnly feature is
            ' allowed for the current user.
            If HostFramework.Features.IsAllowed(Features.FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) = False Then
                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Dim sExcelfile As String
            sExcelfile = ""
            ' Export returns a file path. The file is opened with its associated program only if
            ' it exists, so an export that produced no file ends silently.
            sExcelfile = GridExFunctions.Export(usrGridEXActivities.GridExActivities, oDSTasks)
            If File.Exists(sExcelfile) Then
                System.Diagnostics.Process.Start(sExcelfile)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExExportClick")
        End Try

    End Sub
    Private Sub OpenSelectLayouts(ByVal lAddingNew As Boolean)
        ' The current grid layout is saved before the dialog opens, so cancelling can reload it.
        ' This call sits outside the Try, so its exceptions are not logged here.
        GridExFunctions.GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode), usrGridEXActivities.GridExActivities, ApplicationMode)
        Try
            Dim frm As New frmLayoutsTLP(Me, PreferencesTLP, lAddingNew, usrGridEXActivities.GridExActivities, ApplicationMode)
            If CType(frm, Form).ShowDialog() = DialogResult.OK Then
                ' The layout file name is the selected list item plus ".Layout". Example: "Weekly"
                ' becomes "Weekly.Layout", loaded from AppLayoutFolder and stored as the
                ' CurrentLayout preference.
                PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode) = frm.ListBox1.SelectedItem + ".Layout"
                GridExFunctions.GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode), String.Empty, usrGridEXActivities.GridExActivities, HostFramework, String.Empty, ACTTableName.Activities, EntityManagerProject)
                PreferencesTLP.SetValue("CurrentLayout", PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode))
            Else
                ' On cancel, the layout saved before the dialog is loaded again, undoing any
                ' changes the dialog made to the grid.
                GridExFunctions.GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode), String.Empty, usrGridEXActivities.GridExActivities, HostFramework, String.Empty, ACTTableName.Activities, EntityManagerProject)
            End If
            CType(frm, Form).Close()
            ' Data is refetched when there are no task rows, or when the first child table has at
            ' least one visible column. Exit For keeps that to a single refresh.
            If oDSTasks.Tables("Tasks").Rows.Count = 0 Then
                RefreshTaskListPlus()
            Else
                If usrGridEXActivities.GridExActivities.RootTable.ChildTables.Count <> 0 Then
                    For Each oColumn As Janus.Windows.GridEX.GridEXColumn In usrGridEXActivities.GridExActivities.RootTable.ChildTables(0).Columns
                        If oColumn.Visible Then
                            RefreshTaskListPlus()
                            Exit For
                        End If
                    Next
                End If
            End If
            ' When the loaded layout carries a filter, the query panel is updated to match it.
            If Not (usrGridEXActivities.GridExActivities.RootTable.FilterApplied Is Nothing) Then
                UpdateQueryPanelUI(False)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExLayoutClick")
        End Try
    End Sub

    Private Sub ShowLookupRules(ByVal cFilename As String, ByVal CurrentRow As Integer, ByVal FirstRow As Integer)

    End Sub

    ''' <summary>
    ''' The editor receives the current color conditions, the rules dataset, the rules file name,
    ''' the target grid and the clicked and first visible rows. The color selector is then rebound
    ''' from the file with the second argument True.
    ''' </summary>
    Private Sub ShowColorRules(ByVal CurrentRow As Integer, ByVal FirstRow As Integer)
        Try
            Dim frm As New frmRulesTLP(PreferencesTLP)
            frm.AryConditions = GridEXColorRules.DataSource
            frm.oGrid = usrGridEXActivities.GridExActivities
            frm.CurrentRow = CurrentRow
            frm.FirstRow = FirstRow
            frm.oDataSetRule = oDSTasksColorsRules
            frm.TableNameRule = PreferencesTLP.xmlFileNameColorRules
            frm.ShowFormatConditionsForm(usrGridEXActivities.GridExActivities.RootTable)
            BindColorsGridEx(PreferencesTLP.xmlFileNameColorRules, True)
        Catch ex As Exception
            LogError.Write(ex, "ShowColorRules")
        End Try
    End Sub
    Private Sub GridExShowFields()
        Try
            ' The context menu is closed and the grid's handlers are removed while the column
            ' dialog changes columns. They are added back once the dialog closes.
            ContextMenuACT.Close()
            usrGridEXActivities.GridEXRemoveHandlers()
            With New frmSelectColumnsTaskList(HostApplication, HostFramework, usrGridEXActivities.GridExActivities, EntityNameProject, Nothing)
                .pnlOptionsVisible = False
                .btnOptionsVisible = False

                .ShowDialog()
                usrGridEXActivities.GridEXAddHandlers()
            End With
            ' Both the task data and the task array are rebuilt after the column set may have
            ' changed.
            RefreshTaskListPlus()
            RefreshTaskListArray()
        Catch ex As Exception
            LogError.Write(ex, "GridExShowFields")
        End Try
    End Sub
    Friend Sub GridExPrintPreview(ByVal sender As Object, ByVal e As EventArgs)
        Try
            GridExFunctions.PrintPreview(HostApplication, usrGridEXActivities.GridExActivities, PreferencesTLP, HostFramework.CurrentDatabase)
        Catch ex As Exception
            LogError.Write(ex, "GridExPrintPreview")
        End Try
    End Sub
    Private Sub GridExShowSort()
        ' The PullContactFields preference becomes a Boolean. DisplayContactFields is uppercased
        ' before it is passed to the sort dialog, which is shown with the parent form as owner.
        Dim lPullContactFields As Boolean = CBool(IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False))
        Dim sVisibileContactTab As String = PreferencesTLP.GetValue("DisplayContactFields").ToString.ToUpper
        Dim cFrmSort As New frmSort(ACTTableName.Activities, lPullContactFields, sVisibileContactTab)
        cFrmSort.ShowDialog(usrGridEXActivities.GridExActivities, Me.ParentForm)
    End Sub
    Private Sub GridExShowGroupBy()

        Dim lPullContactFields As Boolean = CBool(IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False))
        Dim sVisibileContactTab As String = PreferencesTLP.GetValue("DisplayContactFields").ToString.ToUpper
        Dim cFrmGroupBy As New frmGroupBy(usrGridEXActivities.GridExActivities)
        ' Abort clears all grouping, OK replaces the groups with the list the dialog returns, and
        ' Cancel leaves grouping unchanged. Both changing cases refetch and then redraw the grid.
        Select Case cFrmGroupBy.ShowDialog()
            Case Windows.Forms.DialogResult.Abort
                usrGridEXActivities.GridExActivities.RootTable.Groups.Clear()
                usrGridEXActivities.GridExActivities.Refetch()
                usrGridEXActivities.GridExActivities.Refresh()
            Case Windows.Forms.DialogResult.OK 'A groups list has been returned by cFrmGroupBy
                usrGridEXActivities.GridExActivities.RootTable.Groups.Clear()
                usrGridEXActivities.GridExActivities.RootTable.Groups.AddRange(cFrmGroupBy.getGroups)
                usrGridEXActivities.GridExActivities.Refetch()
                usrGridEXActivities.GridExActivities.Refresh()
            Case Windows.Forms.DialogResult.Cancel
        End Select
    End Sub
    Private Sub EditColumnsDetails(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal lAddNew As Boolean)
        GridExFunctions.GridExColumnEdit(HostApplication, HostFramework, ACTTableName.Activities, Nothing, column)
    End Sub
    Private Sub OpenAppearance()
        Try
            Dim frmAppearance As New frmAppearance
            frmAppearance.Grid = usrGridEXActivities.GridExActivities
            frmAppearance.EditHyperLinksON = PreferencesTLP.GetValue("EditHyperLinksON")
            ' Grid values travel to the dialog as uppercased strings, for example
            ' InheritableBoolean.True becomes "TRUE". On return, only "TRUE" maps back to true, so
            ' any other returned value, such as "DEFAULT", becomes False.
            frmAppearance.ShowGroupByheader = usrGridEXActivities.GridExActivities.GroupByBoxVisible.ToString.ToUpper
            frmAppearance.ShowTotalRow = usrGridEXActivities.GridExActivities.TotalRow.ToString.ToUpper
            CType(frmAppearance, Form).ShowDialog()
            usrGridEXActivities.GridExActivities.GroupByBoxVisible = CBool(IIf(frmAppearance.ShowGroupByheader = "TRUE", True, False))
            If frmAppearance.ShowTotalRow = "TRUE" Then
                usrGridEXActivities.GridExActivities.TotalRow = InheritableBoolean.True
            Else
                usrGridEXActivities.GridExActivities.TotalRow = InheritableBoolean.False
            End If

            ' The filter style and hyperlink editing choices are saved as preferences, then the
            ' list is refreshed.
            PreferencesTLP.SetValue("FilterModeStyle", frmAppearance.FilterModeStyle)

            PreferencesTLP.SetValue("EditHyperLinksON", frmAppearance.EditHyperLinksON)
            RefreshTaskListPlus()
        Catch ex As Exception
            LogError.Write(ex, "UsrGridEx:mnuActions_Appearances_click")
        End Try
    End Sub
    ''' <summary>
    ''' All selector grids share this handler. The flag is cleared before RefreshTaskList, so one
    ''' key release after a multiple selection triggers only one reload.
    ''' </summary>
    Private Sub GridEX_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GridEXTypes.KeyUp, GridEXPriorities.KeyUp, GridEXAvailUsers.KeyUp, GridEXOptions.KeyUp, GridEXTypesDetails.KeyUp, GridEXOptionsDetails.KeyUp, GridEXColorRules.KeyUp, GridEX_FilesDataRules.KeyUp
        Try
            If NeedToRefreshAfterSelectingMultiples Then
                NeedToRefreshAfterSelectingMultiples = False
                RefreshTaskList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_KeyUp")
        End Try

    End Sub
    ''' <summary>
    ''' Handles MouseDown. A right click outside the card caption and column headers enables the
    ''' three selector menu items and tags them "GridEXColorRules", so the Select None and Refresh
    ''' handlers act on the color rules dataset. The menu is then shown.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXColorRules.MouseDown
        If e.Button = MouseButtons.Right Then
            Select Case GridEXColorRules.HitTest(e.X, e.Y)
                Case GridArea.CardCaption
                Case GridArea.ColumnHeader
                Case Else
                    mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuSelectAll.Tag = "GridEXColorRules"
                    mnuSelectNone.Tag = "GridEXColorRules"
                    mnuSelectorRefresh.Tag = "GridEXColorRules"
                    ContextMenuDates.Show(Me)
            End Select
        End If
    End Sub
    Private Sub GridEX_FilesColorRules_dblClick(ByVal sender As Object, ByVal e As EventArgs) Handles GridEXColorRules.DoubleClick
        ' The late-bound Row and FirstRow of the clicked grid tell the color rules editor where it
        ' was opened.
        ShowColorRules(sender.Row, sender.FirstRow)
    End Sub
End Class
