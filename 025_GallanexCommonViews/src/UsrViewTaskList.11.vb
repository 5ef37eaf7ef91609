' Handles the context menu, toolbar and dialogs of a task-list user control built around an
' activities grid and several small selector grids (color rules, task types, priorities, available
' users, options, date ranges, events). The right-click handler writes the name of the grid it was
' opened from into each menu item's Tag. The shared Select None and Refresh handlers read that Tag
' back to pick a rule dataset, change or reload it from its XML preference file, and rebuild the
' list. The other members open modal dialogs for layouts, columns, sorting, grouping, appearance
' and color rules against the activities grid, store the choices in PreferencesTLP, and refresh.
' Toolbar resizing and visibility changes detach their event handlers while they do their work, so
' their own changes do not re-enter them.
#Region "Imports"
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Features
Imports Act.Framework.Reminders
Imports Act.Framework.Database
Imports Act.Framework.Management.DatabaseEnums
Imports Act.Framework.Selectors
Imports Act.Framework.Resources
Imports Act.Shared.Licensing
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.Entities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.GridEx.GridExSelectors
Imports Gallanex.Common.Menus
Imports Gallanex.Common.Utilities
Imports Gallanex.UI.Designer.Components
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.WebService
Imports Gallanex.config
Imports Janus.Windows.Schedule
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.ImportEngine
Imports Janus.Windows.CalendarCombo
Imports System.Collections.Generic
Imports System.IO.Path
Imports System.Data.SqlClient
Imports DevExpress.XtraGauges.Win.Gauges.Digital
#End Region

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' The Tag was set by the right-click handler before the menu opened, for example
    ''' "GridEXColorRules" at the MouseDown handler further down. Both sides are uppercased, so the
    ''' Tag's letter case does not matter. A Tag that matches no branch does nothing, and the date
    ''' range and events grids are left untouched.
    ''' </summary>
    Private Sub mnuSelectNone_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectNone.Click
        Dim cGridEXName As String = sender.tag.ToString.ToUpper

        If cGridEXName = "GridEXColorRules".ToUpper Then
            ' Disabling means writing the string "FALSE" into every row's isEnabled column. The
            ' grids store this flag as text, not as a Boolean.
            For Each dr As DataRow In oDSTasksColorsRules.Tables("Rules").Rows
                dr("isEnabled") = "FALSE"
            Next
            ' The schema is written with the data so the file can be read back into a dataset with
            ' the same table and column layout. Color rules are not rebound here; only the task
            ' list is rebuilt.
            oDSTasksColorsRules.WriteXml(PreferencesTLP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
            RefreshTaskListPlus()

        ElseIf (cGridEXName = "GridEXDateRange".ToUpper) Then
            Exit Sub

        ElseIf (cGridEXName = "GridEXEvents".ToUpper) Then
            Exit Sub

        ElseIf cGridEXName = "GridEX_Tasks".ToUpper Then 'Types
            ' The "GridEX_Tasks" tag selects the task-type rules. Each of the rule branches below
            ' follows the same order: clear the flags, save to the XML file, rebind the grid from
            ' that file, then rebuild the task list.
            For Each dr As DataRow In oDSTasksTypes.Tables("Rules").Rows
                dr("isEnabled") = "FALSE"
            Next
            oDSTasksTypes.WriteXml(PreferencesTLP.xmlFileNameTaskTypes, XmlWriteMode.WriteSchema)
            BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
            RefreshTaskListPlus()

        ElseIf cGridEXName = "GridEXPriorities".ToUpper Then 'Priorities
            For Each dr As DataRow In oDSTasksPriorities.Tables("Rules").Rows
                dr("isEnabled") = "FALSE"
            Next
            oDSTasksPriorities.WriteXml(PreferencesTLP.xmlFileNameTaskPriorities, XmlWriteMode.WriteSchema)
            BindPriorities(PreferencesTLP.xmlFileNameTaskPriorities)
            RefreshTaskListPlus()

        ElseIf cGridEXName = "GridEXAvailUsers".ToUpper Then 'Users Available
            For Each dr As DataRow In oDSTasksAvailUsers.Tables("Rules").Rows
                dr("isEnabled") = "FALSE"
            Next
            oDSTasksAvailUsers.WriteXml(PreferencesTLP.xmlFileNameTaskAvailUsers, XmlWriteMode.WriteSchema)
            BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
            RefreshTaskListPlus()

        ElseIf cGridEXName = "GridEXOptions".ToUpper Then
            For Each dr As DataRow In oDSTasksOptions.Tables("Rules").Rows
                dr("isEnabled") = "FALSE"
            Next
            oDSTasksOptions.WriteXml(PreferencesTLP.xmlFileNameTaskOptions, XmlWriteMode.WriteSchema)
            BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
            RefreshTaskListPlus()
        End If

    End Sub

    ''' <summary>
    ''' Opens the multi-select dialog modally, then compares its date-range row with this control's
    ''' row.
    ''' </summary>
    Private Sub mnuSelectMultiple_click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectMultiple.Click
        Try
            Dim FormSelector As New frmSelectMultiplesTLP(Me, PreferencesTLP)
            FormSelector.ShowDialog()

            ' When the rows are equal, assigning the row would not move the position, so the list
            ' is rebuilt explicitly. Otherwise only the row is assigned, and no rebuild is called
            ' here.
            If GridEXDateRange.Row = FormSelector.GridEX_DateRange.Row Then
                RefreshTaskListPlus()
            Else
                GridEXDateRange.Row = FormSelector.GridEX_DateRange.Row
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' after its row has been read.
            FormSelector.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "mnuSelectMultiple_click")
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the grid named by the menu Tag from its XML preference file and then rebuilds the
    ''' task list. For color rules, the list is only rebuilt.
    ''' </summary>
    Private Sub mnuSelectorRefresh_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectorRefresh.Click
        Dim cGridEXName As String = sender.tag.ToString.ToUpper

        If cGridEXName = "GridEXColorRules".ToUpper Then
            RefreshTaskListPlus()

        ElseIf cGridEXName = "GridEXDateRange".ToUpper Then
            BindDateRange(PreferencesTLP.xmlFileNameTaskDates, True)
            RefreshTaskListPlus()

        ElseIf cGridEXName = "GridEXEvents".ToUpper Then
            BindEvents(PreferencesTLP.xmlFileNameTaskEvents)
            RefreshTaskListPlus()

        ElseIf cGridEXName = "GridEX_Tasks".ToUpper Then  'Types
            BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
            RefreshTaskListPlus()

        ElseIf cGridEXName = "GridEXPriorities".ToUpper Then  'Priorities
            BindPriorities(PreferencesTLP.xmlFileNameTaskPriorities)
            RefreshTaskListPlus()

        ElseIf cGridEXName = "GridEXAvailUsers".ToUpper Then  'Find Available Users on the spot
            BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
            RefreshTaskListPlus()

        ElseIf cGridEXName = "GridEXOptions".ToUpper Then
            ' The options file is deleted before binding, so the options grid is bound with no
            ' saved file present. The user's saved option choices are discarded rather than
            ' reloaded.
            If File.Exists(PreferencesTLP.xmlFileNameTaskOptions) Then
                File.Delete(PreferencesTLP.xmlFileNameTaskOptions)
            End If
            BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
            RefreshTaskListPlus()

        End If

    End Sub

    ''' <summary>
    ''' Lays out the toolbar by its width. Every command is first reset to the Default style, then
    ''' switched to ImageAndText in steps as the width drops below each threshold. The handler
    ''' detaches itself first, because changing command styles can resize the bar and raise Resize
    ''' again.
    ''' </summary>
    Private Sub uiTaskListToolbar_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            RemoveHandlersToolbar()


            RemoveHandler uiTaskListToolbarExtended.Resize, AddressOf uiTaskListToolbar_Resize

            ' Resetting everything to Default first means that widening the bar undoes styles set
            ' by an earlier, narrower resize.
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

            Dim nSize As Integer = Integer.MinValue
            ' The sender must be the command bar. If the cast fails, the exception is swallowed
            ' below and the handler is still reattached.
            nSize = CType(sender, Janus.Windows.UI.CommandBars.UICommandBar).Width

            '<nSize>
            Dim nSizeDefault As Integer = 1150
            If nSize < nSizeDefault Then
                mnuHelp1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
            End If
            nSizeDefault = 1100
            If nSize < nSizeDefault Then
                mnuPrint.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
                mnuExport2Excel.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
                mnuRefreshTasks.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
            End If
            nSizeDefault = 1000
            If nSize < nSizeDefault Then
                mnuOptions1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
                mnuGroupBy.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
            End If
            nSizeDefault = 900
            If nSize < nSizeDefault Then
                mnuQuery1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
                mnuColumns1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
            End If
            nSizeDefault = 800
            If nSize < nSizeDefault Then
                mnuQuery1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
                mnuDocuments1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
                mnuColor2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
            End If
            '</nSize>
        Catch ex As Exception

        Finally
            ' Reattaching in Finally keeps the toolbar tracking resizes even after a failed pass.
            AddHandlersToolbar()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the handler before adding it, so repeated calls never attach it twice. In VB,
    ''' RemoveHandler on a handler that is not attached does nothing.
    ''' </summary>
    Private Sub AddHandlersToolbar()
        RemoveHandlersToolbar()
        AddHandler uiTaskListToolbarExtended.Resize, AddressOf uiTaskListToolbar_Resize

    End Sub

    Private Sub RemoveHandlersToolbar()
        RemoveHandler uiTaskListToolbarExtended.Resize, AddressOf uiTaskListToolbar_Resize

    End Sub

    ''' <summary>
    ''' Reloads the task list when the control becomes visible, but only in detail mode and only
    ''' when the host's current view name matches the interface for this control's tab entity. For
    ''' example, the Contacts tab refreshes only while the current view is
    ''' "Act.UI.IContactDetailView". List mode never triggers a reload here.
    ''' </summary>
    Private Sub usrViewGeneric_VisibleChanged(ByVal sender As Object, _
                           ByVal e As EventArgs) _
                           Handles Me.VisibleChanged
        Try
            If HostApplication Is Nothing Then Exit Sub

            Dim lRefreshData As Boolean = False


            Dim oType As String = HostApplication.CurrentViewName


            Select Case EntityViewMode
                Case GallanexEnumorators.EntityViewMode.detail
                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.Contacts
                            If oType = "Act.UI.IContactDetailView" Then lRefreshData = True

                        Case GallanexEnumorators.EntityTabMode.Companies
                            If oType = "Act.UI.ICompanyDetailView" Then lRefreshData = True

                        Case GallanexEnumorators.EntityTabMode.Groups
                            If oType = "Act.UI.IGroupDetailView" Then lRefreshData = True

                        Case GallanexEnumorators.EntityTabMode.Opportunities
                            If oType = "Act.UI.IOpportunityDetailView" Then lRefreshData = True
                    End Select
                Case GallanexEnumorators.EntityViewMode.List
            End Select

            ' Visibility is checked as well, because this event fires on hide too. Host handlers
            ' are removed around the reload so that host events raised during it are not handled
            ' by this control.
            If lRefreshData And Me.Visible Then
                RemoveHostAppplicationHandlers()
                RefreshTaskList()
                AddHostAppplicationHandlers()
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrViewGeneric_VisibleChanged")
        End Try
    End Sub
    ''' <summary>
    ''' Returns DirectoryInfo.Exists for the path. A nonexistent folder gives False, while a null or
    ''' empty path makes the DirectoryInfo constructor throw.
    ''' </summary>
    Public Shared Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim dInfo As New DirectoryInfo(FolderPath)
        Return dInfo.Exists
    End Function

    ''' <summary>
    ''' Only the exact string "TRUE" enables editing; any other value, including "true", disables
    ''' it. The grid's AllowEdit flag is set before the host checks, so it takes effect even when no
    ''' host is attached or no one is logged on.
    ''' </summary>
    Private Sub Gridex_AllowEdit(ByVal Allow As String)
        Try
            If Allow = "TRUE" Then
                usrGridEXActivities.GridExActivities.AllowEdit = InheritableBoolean.True
            Else
                usrGridEXActivities.GridExActivities.AllowEdit = InheritableBoolean.False
            End If

            If HostApplication Is Nothing Then Exit Sub

            If Not HostFramework.IsLoggedOn Then Exit Sub

            ' Column types are adjusted only when the hyperlink-editing preference is not "TRUE".
            If PreferencesTLP.GetValue("EditHyperLinksON") <> "TRUE" Then

                Dim oFD As ActivityFieldDescriptor
                For Each fieldDescriptor As ActivityFieldDescriptor In HostFramework.Activities.GetFieldDescriptors

                    oFD = CType(fieldDescriptor, ActivityFieldDescriptor)


                    ' Every grid column is visited once for each field descriptor. The
                    ' ScheduledWith column, and Date or DateTime columns whose key equals a
                    ' descriptor name, get ColumnType Normal when editing is allowed and Text
                    ' otherwise.
                    For Each gridColumn As Janus.Windows.GridEX.GridEXColumn In usrGridEXActivities.GridExActivities.RootTable.Columns

                        If gridColumn.DataMember = "ScheduledWith" Then
                            If Allow = "TRUE" Then
                                gridColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Normal
                            Else
                                gridColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                            End If

                        End If

                        If oFD.Name = gridColumn.Key Then
                            Select Case oFD.ACTFieldType
                                Case FieldDataType.DateTime, FieldDataType.Date
                                    If Allow = "TRUE" Then
                                        gridColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Normal
                                    Else
                                        gridColumn.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                    End If
                                Case Else
                            End Select

                        End If
                    Next
                Next
            End If



        Catch ex As Exception
            LogError.Write(ex, "Gridex_AllowEdit")
        End Try

    End Sub

    ''' <summary>
    ''' Checks the list-view Excel export permission before exporting. It then opens the produced
    ''' file with its associated program, but only if the path returned by Export names an existing
    ''' file.
    ''' </summary>
    Private Sub GridExExportClick()
        Try
            If Not HostFramework.Features.IsAllowed(FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) Then
                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If


            Dim cFilename As String = ""

            cFilename = Export(usrGridEXActivities.GridExActivities, oDSTasks)

            If File.Exists(cFilename) Then
                System.Diagnostics.Process.Start(cFilename)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridExExportClick")
        End Try

    End Sub



    ''' <summary>
    ''' Saves the current grid layout to its current file before opening the layout dialog, so
    ''' unsaved grid changes are kept.
    ''' </summary>
    Private Sub OpenSelectLayouts(ByVal lAddingNew As Boolean)

        GridExSaveLayouts(PreferencesTLP.AppLayoutFolder + PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode), usrGridEXActivities.GridExActivities)


        Try
            Dim LayoutSelector As New frmLayoutsTLP(Me, PreferencesTLP, lAddingNew, usrGridEXActivities.GridExActivities)

            ' On OK, the layout file becomes the selected list item plus ".Layout"; it is loaded
            ' and stored as the "CurrentLayout" preference. On any other result, the current file
            ' is reloaded, so the grid returns to the layout it had before the dialog.
            If LayoutSelector.ShowDialog = DialogResult.OK Then
                PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode) = LayoutSelector.ListBox1.SelectedItem + ".Layout"
                GridExLoadLayouts(PreferencesTLP.AppLayoutFolder + PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode), String.Empty, usrGridEXActivities.GridExActivities, HostFramework, String.Empty, ACTTableName.Activities, EntityManagerProject)
                PreferencesTLP.SetValue("CurrentLayout", PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode))
            Else
                GridExLoadLayouts(PreferencesTLP.AppLayoutFolder + PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode), String.Empty, usrGridEXActivities.GridExActivities, HostFramework, String.Empty, ACTTableName.Activities, EntityManagerProject)
            End If

            LayoutSelector.Close()
            ' The list is rebuilt when it holds no task rows, or when the first child table has at
            ' least one visible column. Otherwise the already loaded rows are kept.
            If oDSTasks.Tables("Tasks").Rows.Count = 0 Then
                RefreshTaskListPlus()
            Else
                ' The child-table count is used as a Boolean, so any nonzero count passes; for
                ' example, a count of 1 is True.
                If usrGridEXActivities.GridExActivities.RootTable.ChildTables.Count Then

                    For Each oCol As GridEXColumn In usrGridEXActivities.GridExActivities.RootTable.ChildTables(0).Columns
                        If oCol.Visible Then
                            RefreshTaskListPlus()
                            Exit For
                        End If
                    Next

                End If
            End If

            ' Whenever the loaded layout carries a filter, UpdateQueryPanelUI(False) runs to sync
            ' the query panel.
            If Not usrGridEXActivities.GridExActivities.RootTable.FilterApplied Is Nothing Then
                UpdateQueryPanelUI(False)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridExLayoutClick")
        End Try

    End Sub

    Private Sub ShowLookupRules(ByVal cFilename As String, ByVal CurrentRow As Integer, ByVal FirstRow As Integer)
    End Sub

    ''' <summary>
    ''' Hands the color-rule editor the rule list bound to the color grid, the activities grid, the
    ''' current and first row positions, and the rule dataset and file name. It then opens the
    ''' format-conditions form on the root table.
    ''' </summary>
    Private Sub ShowColorRules(ByVal CurrentRow As Integer, ByVal FirstRow As Integer)
        Try
            Dim RulesForm As New frmRulesTLP(PreferencesTLP)
            RulesForm.AryConditions = GridEXColorRules.DataSource
            RulesForm.oGrid = usrGridEXActivities.GridExActivities
            RulesForm.CurrentRow = CurrentRow
            RulesForm.FirstRow = FirstRow
            RulesForm.oDataSetRule = oDSTasksColorsRules
            RulesForm.TableNameRule = PreferencesTLP.xmlFileNameColorRules
            RulesForm.ShowFormatConditionsForm(usrGridEXActivities.GridExActivities.RootTable)

            ' After the form returns, the color-rule grid is rebound from the same XML file that
            ' was passed to the form as TableNameRule.
            BindColorsGridEx(PreferencesTLP.xmlFileNameColorRules, True)


        Catch ex As Exception
            LogError.Write(ex, "ShowColorRules")
        End Try
    End Sub


    ''' <summary>
    ''' Grid event handlers are detached while the column dialog runs, so column changes made by the
    ''' dialog do not fire them. They are reattached before the result is checked, and the list is
    ''' rebuilt for any result except Cancel.
    ''' </summary>
    Private Sub GridExShowFields()
        Try
            ContextMenuACT.Close()
            usrGridEXActivities.GridEXRemoveHandlers()
            Dim FieldForm As New frmSelectColumnsTaskList(HostApplication, HostFramework, usrGridEXActivities.GridExActivities, EntityNameProject, Nothing)
            FieldForm.pnlOptionsVisible = False
            FieldForm.btnOptionsVisible = False
            Dim Result As DialogResult = FieldForm.ShowDialog
            usrGridEXActivities.GridEXAddHandlers()
            If Result <> DialogResult.Cancel Then
                RefreshTaskListPlus()
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridExShowFields")
        End Try
    End Sub

    Friend Sub GridExPrintPreview(ByVal sender As Object, ByVal e As EventArgs)
        Try
            PrintPreview(HostApplication, usrGridEXActivities.GridExActivities, PreferencesTLP, HostFramework.CurrentDatabase)

        Catch ex As Exception
            LogError.Write(ex, "GridExPrintPreview")
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Passes the PullContactFields preference as a Boolean and DisplayContactFields uppercased to
    ''' the sort dialog. The dialog is shown against the activities grid, with the parent form as
    ''' owner.
    ''' </summary>
    Private Sub GridExShowSort()
        Dim cPreference As Boolean = IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False)
        Dim cDisplayContactFields As String = PreferencesTLP.GetValue("DisplayContactFields").ToString.ToUpper
        Dim oForm As New frmSort(ACTTableName.Activities, cPreference, cDisplayContactFields)
        oForm.ShowDialog(usrGridEXActivities.GridExActivities, Me.ParentForm)
    End Sub

    Private Sub GridExShowGroupBy()
        Dim cPreference As Boolean = IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False)
        Dim cDisplayContactFields As String = PreferencesTLP.GetValue("DisplayContactFields").ToString.ToUpper
        Dim oForm As New frmGroupBy(usrGridEXActivities.GridExActivities)
        ' Abort clears all grouping and OK replaces it with the dialog's groups; any other result
        ' leaves the grouping unchanged. Refetch comes before Refresh so the rows are regrouped
        ' before the grid repaints.
        Select Case oForm.ShowDialog()
            Case DialogResult.Abort
                usrGridEXActivities.GridExActivities.RootTable.Groups.Clear()
                usrGridEXActivities.GridExActivities.Refetch()
                usrGridEXActivities.GridExActivities.Refresh()
            Case DialogResult.OK
                usrGridEXActivities.GridExActivities.RootTable.Groups.Clear()
                usrGridEXActivities.GridExActivities.RootTable.Groups.AddRange(oForm.getGroups())
                usrGridEXActivities.GridExActivities.Refetch()
                usrGridEXActivities.GridExActivities.Refresh()
        End Select
    End Sub

    Private Sub EditColumnsDetails(ByVal column As GridEXColumn, ByVal lAddNew As Boolean)
        ' Delegates to the shared column editor with this control's host application and
        ' framework.
        GridExColumnEdit(Me.HostApplication, Me.HostFramework, 1, Nothing, column)
    End Sub

    ''' <summary>
    ''' The appearance form exchanges settings as uppercase strings. The grid's values are sent in
    ''' as "TRUE" or "FALSE" and read back the same way.
    ''' </summary>
    Private Sub OpenAppearance()
        Try
            Dim oFormAppear As New frmAppearance()
            oFormAppear.Grid = usrGridEXActivities.GridExActivities
            oFormAppear.EditHyperLinksON = PreferencesTLP.GetValue("EditHyperLinksON")
            oFormAppear.ShowGroupByheader = usrGridEXActivities.GridExActivities.GroupByBoxVisible.ToString.ToUpper
            ' TotalRow is an InheritableBoolean, so its text can also be "DEFAULT". Only "TRUE"
            ' maps back to True, so a Default setting becomes False after the dialog even if the
            ' user changed nothing.
            oFormAppear.ShowTotalRow = usrGridEXActivities.GridExActivities.TotalRow.ToString.ToUpper
            oFormAppear.ShowDialog()
            usrGridEXActivities.GridExActivities.GroupByBoxVisible = IIf(oFormAppear.ShowGroupByheader = "TRUE", True, False)


            If oFormAppear.ShowTotalRow = "TRUE" Then
                usrGridEXActivities.GridExActivities.TotalRow = InheritableBoolean.True
            Else
                usrGridEXActivities.GridExActivities.TotalRow = InheritableBoolean.False
            End If

            ' Filter style and hyperlink editing are stored in preferences, and the rebuild that
            ' follows applies them.
            PreferencesTLP.SetValue("FilterModeStyle", oFormAppear.FilterModeStyle)
            PreferencesTLP.SetValue("EditHyperLinksON", oFormAppear.EditHyperLinksON)

            RefreshTaskListPlus()

        Catch ex As Exception
            LogError.Write(ex, "UsrGridEx:mnuActions_Appearances_click")
        End Try
    End Sub

    ''' <summary>
    ''' A key release in any of the selector grids applies a pending multi-select change. The flag
    ''' is cleared before the refresh, so a failing refresh is not retried on every later key.
    ''' </summary>
    Private Sub GridEX_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEXOptionsDetails.KeyUp, GridEXTypesDetails.KeyUp, GridEXAvailUsers.KeyUp, GridEXColorRules.KeyUp, GridEXOptions.KeyUp, GridEXTypes.KeyUp, GridEXPriorities.KeyUp, GridEX_FilesDataRules.KeyUp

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
    ''' Runs on a right-button mouse down in the color-rule grid. Clicks on the filter row or a
    ''' column header are ignored.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXColorRules.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim area As GridArea
            area = GridEXColorRules.HitTest(e.X, e.Y)

            If area = GridArea.FilterRow Then
                Exit Sub
            ElseIf area = GridArea.ColumnHeader Then
                Exit Sub
            End If

            mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

            ' Tagging the three shared menu items with this grid's name routes the Select All,
            ' Select None and Refresh handlers to the color-rule dataset.
            mnuSelectAll.Tag = "GridEXColorRules"
            mnuSelectNone.Tag = "GridEXColorRules"
            mnuSelectorRefresh.Tag = "GridEXColorRules"

            ContextMenuDates.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Opens the color-rule editor, passing the grid's Row and FirstRow, which are read late-bound
    ''' from the sender.
    ''' </summary>
    Private Sub GridEX_FilesColorRules_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXColorRules.DoubleClick
        ShowColorRules(sender.Row, sender.FirstRow)
    End Sub

End Class
