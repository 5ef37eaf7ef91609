' Adds list-view commands to the generic entity view: exporting the grid, opening the designer
' over the grid, chart and pivot, showing chart and pivot panels, expanding and collapsing groups,
' tagging rows, and cutting the current lookup down to selected rows. Chart and pivot visibility
' live in PreferencesEntity under keys built from the view mode and tab mode; the toggles flip a
' key, then LoadPreferences and RefreshList apply it. Bulk selection and delete work runs between
' GridEXRemoveHandlers and GridEXAddHandlers, so grid events do not fire for each row touched.
' ExpandMode is a counter shared by ExpandRows and CollpaseRows that records how deep the grid is
' expanded.
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.IO
Imports DevExpress.XtraCharts
Imports Janus.Windows.GridEX.EditControls
Imports Act.Shared
Imports Gallanex.Common.Classes
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports Gallanex.Common.Utilities.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.Drawing.Printing
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Data
Imports Gallanex.Common.Toolkit
Imports System.Xml
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Dashboards
Imports DevExpress.PivotGrid
Imports DevExpress.XtraPivotGrid
Imports Janus.Windows.GridEX
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports System.Windows.Forms
Imports DevExpress.XtraGauges.Base
Imports DevExpress.XtraGauges.Win
Imports Gallanex.Common.Utilities.StringFunctions
Imports Act.Shared.Collections
Imports Janus.Windows.UI.CommandBars
Imports Act.Framework.Security
Imports Act.UI.Core


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Constructors"

    ''' <summary>
    ''' Checks the export permission, asks for a target path, lets the grid exporter write the file,
    ''' then opens the written file in Excel through late-bound COM. Any exception from these steps
    ''' shows the same message box and is logged.
    ''' </summary>
    Private Sub Export2Excel()
        Dim sfdPrimaryItem As SaveFileDialog
        Dim FileName As String
        Dim objExcel As Object
        Try

            ' The permission check comes before the dialog, so a user without the feature never
            ' picks a file.
            If Not HostFramework.Features.IsAllowed(Features.FeatureManager.DataExchange_ExportToExcel_ListViewsOnly) Then

                MessageBox.Show("You do not have privilages to export. Please contact you system administrator.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub

            End If

            FileName = String.Empty

            sfdPrimaryItem = New SaveFileDialog()
            sfdPrimaryItem.DefaultExt = "xls"
            sfdPrimaryItem.FileName = "Export"
            ' The filter offers four formats, but only the chosen file name reaches the exporter;
            ' the filter index is not read here.
            sfdPrimaryItem.Filter = "Microsoft Excel (*.xls)|*.xls|Web Page (*.html);(*.htm)|*.html|Extensible Markup Language (*.xml)|*.xml|Microsoft Word (*.doc)|*.doc"

            sfdPrimaryItem.Title = "Impact Export"
            sfdPrimaryItem.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            If sfdPrimaryItem.ShowDialog = Windows.Forms.DialogResult.OK Then
                FileName = sfdPrimaryItem.FileName
                ' The exporter's returned path replaces the chosen one, and the file is opened
                ' only if that returned path exists on disk.
                FileName = Gallanex.Common.GridEx.GridExFunctions.ExportToExcelGridEXExporter(Me.usrGridExGeneric.GridEX, FileName)
                If File.Exists(FileName) Then


                    ' CreateObject starts the application by ProgID. Setting the variable to
                    ' Nothing only drops this local reference, so the visible application stays
                    ' open for the user.
                    objExcel = CreateObject("Excel.Application")
                    objExcel.Workbooks.Open(FileName)
                    objExcel.Visible = True
                    objExcel = Nothing




                End If


            Else
                ' Cancelling the dialog writes nothing.
                Exit Sub
            End If

        Catch ex As Exception
            MessageBox.Show("Last export is still open in Microsoft.Office.Interop.Excel. Please close or use 'Save as...' to close.", "export", MessageBoxButtons.OK)
            LogError.Write(ex, "ImportFromExcel")
        End Try
    End Sub
    ''' <summary>
    ''' Runs the modal designer on a chosen tab. It saves layout and preferences first, detaches
    ''' host and row-loading handlers, builds a temporary chart and pivot for the designer to edit,
    ''' then rebuilds and refreshes the view on OK or refreshes on Cancel. Host handlers are
    ''' reattached on every path that ends without an exception.
    ''' </summary>
    Private Sub OpenDesigner(ByVal TabKey As String)
        ' Records whether handlers were already detached, so the Catch reattaches them only after
        ' they were actually removed.
        Dim handlersDetached As Boolean = False
        Try
            Me.ContextMenuGeneric.Close()
            Cursor.Current = Cursors.WaitCursor

            ' Layout and preferences are written before the designer is built, because the
            ' designer is given the same Preferences objects and must see current values.
            LayoutAddColumnsFieldDescriptors()
            SavePreferences()
            RemoveHostAppplicationHandlers()
            ' LoadingRow is detached while the designer edits the grid and reattached on OK or
            ' Cancel, each time before RefreshList, so rows loaded by that refresh get the
            ' handler again. On an error the outer handler reattaches it, and without a session
            ' the Else below does.
            RemoveHandler Me.usrGridExGeneric.GridEX.LoadingRow, AddressOf GridEX1_LoadingRow
            handlersDetached = True
            ' Logs on again with the stored startup credentials, decrypting the stored password,
            ' when the host session has ended.
            If Not Me.HostFramework.IsLoggedOn Then HostFrameworkLogOn(Me.StartupPadfile, Me.StartupUsername, Gallanex.Common.Utilities.Security.Decrypt(Me.Startuppw))
            If Me.HostFramework.IsLoggedOn Then


                Dim NewChart As usrChartGeneric = Nothing
                Dim NewPivot As usrPivotGeneric = Nothing
                Dim dtEntity As DataTable = Nothing
                ' dtEntity stays Nothing when the grid is bound to anything other than a
                ' DataTable.
                If TypeOf Me.usrGridExGeneric.GridEX.DataSource Is DataTable Then dtEntity = DirectCast(Me.usrGridExGeneric.GridEX.DataSource, DataTable)
                ' Chart and pivot are built in separate Try blocks, so a failure in one is logged
                ' and the other is still attempted.
                Try

                    NewChart = New usrChartGeneric(HostApplication, HostFramework, EntityName, Preferences, PreferencesEntity, Me.EntityViewMode, Me.EntityTabMode, Me)
                    NewChart.RefreshChart(Me.GetDateFromUI(1).ToString, Me.GetDateFromUI(2).ToString)
                    ' In virtual mode no table is handed over. Otherwise the chart gets the grid's
                    ' own DataTable object, since CType on a reference type does not copy it.
                    If Not Me.VirtualMode Then
                        NewChart.DataSource = CType(Me.usrGridExGeneric.GridEX.DataSource, DataTable)
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "New:prefChart")
                End Try
                Try
                    NewPivot = New usrPivotGeneric(HostApplication, HostFramework, EntityName, Preferences, PreferencesEntity, Me.EntityViewMode, Me.EntityTabMode)
                    NewPivot.RefreshPivot(Me.GetDateFromUI(1).ToString, Me.GetDateFromUI(2).ToString)
                    If Not Me.VirtualMode Then
                        NewPivot.DataSource = CType(Me.usrGridExGeneric.GridEX.DataSource, DataTable)
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "New:prefPivot")
                End Try
                ' VirtualModeSwitchEvent is accessed through the type name, so it is a shared
                ' event. It is removed right after the dialog closes and again in the Catch, so
                ' handlers do not pile up across openings.
                AddHandler frmDesigner.VirtualModeSwitchEvent, AddressOf Me.frmDesigner_VirtualModeSwitchEvent
                Dim EventBeforeArgs As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(Nothing, Me.EntityBindingSource.Current, EntityName, Me.EntityManager, Me.EntityBindingSource, Me.usrGridExGeneric.GridEX, PreferencesEntity)
                ' The same argument object is raised again as EventAfterOptions on OK, so both
                ' listeners see one instance.
                RaiseEvent EventBeforeOptions(Nothing, EventBeforeArgs)

                Dim frm As frmDesigner = New frmDesigner(HostApplication, HostFramework, Me.usrGridExGeneric.GridEX, NewChart.ChartControl1, NewPivot.PivotGridControl1, HostTableName, Me.EntityName, Me.EntityManager, Preferences.LoadModulesDataSet(HostFramework), dsColorsRule, Me.AryColorRules, Preferences, PreferencesEntity, EntityViewMode, Me.EntityTabMode, TabKey, Me.VirtualMode, dtEntity)


                Dim oRes As DialogResult = DialogResult.Cancel
                ' ParentForm owns the modal dialog; oRes starts as Cancel and is overwritten by
                ' the dialog result.
                oRes = frm.ShowDialog(ParentForm)
                RemoveHandler frmDesigner.VirtualModeSwitchEvent, AddressOf Me.frmDesigner_VirtualModeSwitchEvent
                ' The temporary chart and pivot exist only for the designer and are disposed once
                ' it closes. DoEvents lets pending messages run before the view is rebuilt.
                frm.Dispose()
                NewChart.Dispose()
                NewPivot.Dispose()
                Application.DoEvents()
                If oRes = DialogResult.OK Then

                    ' OK path: the grid layout is saved before ImpactInitializeComponent rebuilds
                    ' the controls. The sub-entity editor is dropped so it is recreated, and the
                    ' query panel is redrawn if it is visible.
                    LayoutSaveGridEx()

                    ImpactInitializeComponent()


                    SplitContainerGrid.Panel1.Controls.Clear()
                    Me.usrSubEntityItemEditGallanex = Nothing
                    If Me.uiPanelFilter.Visible Then Me.ShowQuery(True)
                    ' LoadingRow is attached again before RefreshList, so rows loaded by the
                    ' refresh raise it.
                    AddHandler Me.usrGridExGeneric.GridEX.LoadingRow, AddressOf GridEX1_LoadingRow
                    MyClass.RefreshList()

                    RaiseEvent EventAfterOptions(Nothing, EventBeforeArgs)

                ElseIf oRes = Windows.Forms.DialogResult.Cancel Then

                    ' Cancel path still saves preferences and refreshes the filter panel, because
                    ' the designer may have changed shared preference objects before it was
                    ' cancelled.
                    SavePreferences()

                    If uiPanelFilter.Visible Then FilterPanelUpdate(False)

                    AddHandler Me.usrGridExGeneric.GridEX.LoadingRow, AddressOf GridEX1_LoadingRow

                    MyClass.RefreshList()
                End If
            Else
                ' Without a session no designer is shown, and only LoadingRow needs restoring
                ' here; the host handlers are restored just below.
                AddHandler Me.usrGridExGeneric.GridEX.LoadingRow, AddressOf GridEX1_LoadingRow
            End If

            AddHostAppplicationHandlers()
        Catch ex As Exception
            LogError.Write(ex, "OpenGridExDesigner")
            ' RemoveHandler on a delegate that is not attached does nothing, so this is harmless
            ' when the failure came before the AddHandler.
            RemoveHandler frmDesigner.VirtualModeSwitchEvent, AddressOf Me.frmDesigner_VirtualModeSwitchEvent
            If handlersDetached Then
                AddHostAppplicationHandlers()
                ' Removing before adding keeps exactly one LoadingRow subscription even if the
                ' failure came after one of the reattach lines had already run.
                RemoveHandler Me.usrGridExGeneric.GridEX.LoadingRow, AddressOf GridEX1_LoadingRow
                AddHandler Me.usrGridExGeneric.GridEX.LoadingRow, AddressOf GridEX1_LoadingRow
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Raised by the designer when the user switches virtual mode. The override is set, the list is
    ''' reloaded in the new mode, and the resulting DataTable is handed back so the open designer
    ''' works on current data. The parameter name shadows the frmDesigner type inside this method.
    ''' </summary>
    Private Sub frmDesigner_VirtualModeSwitchEvent(ByVal frmDesigner As frmDesigner, ByVal mode As Boolean)
        Try

            Me.VirtualModeOverRide = mode
            MyClass.RefreshList()
            If TypeOf Me.usrGridExGeneric.GridEX.DataSource Is DataTable Then
                frmDesigner.EntityDataTable = CType(Me.usrGridExGeneric.GridEX.DataSource, DataTable)
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmDesigner_VirtualModeSwitchEvent")
        End Try
    End Sub


#End Region

#Region "Enums, Options, Variables & Types"




#End Region


    ''' <summary>
    ''' Selects every record row by index and skips group headers and other row types. Example: rows
    ''' 0 (group header), 1 and 2 (records) add positions 1 and 2. TagModeList is cleared first and
    ''' filled only while the tag-mode panel is visible. Grid handlers are detached during the loop
    ''' so each selection does not raise events.
    ''' </summary>
    Private Sub uiButtonTagAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiButtonTagAll.Click
        Try
            GridEXRemoveHandlers()
            Me.TagModeList.Clear()
            For ri As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                Dim row As Janus.Windows.GridEX.GridEXRow = Me.usrGridExGeneric.GridEX.GetRow(ri)
                If row.RowType = RowType.Record Then
                    Me.usrGridExGeneric.GridEX.SelectedItems.Add(ri)
                    If Me.uiPanelTagMode.Visible Then
                        Me.TagModeList.Add(ri)
                    End If


                End If
            Next
            GridEXAddHandlers()
        Catch ex As Exception
            LogError.Write(ex, "uiButtonTagAll_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the tag list and the grid selection together, so the two stay consistent.
    ''' </summary>
    Private Sub uibtnUntagAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uibtnUntagAll.Click
        Me.TagModeList.Clear()
        Me.usrGridExGeneric.GridEX.SelectedItems.Clear()
    End Sub
    ''' <summary>
    ''' Inverts the selection. A Boolean array indexed by row position marks the currently selected
    ''' rows, the selection is cleared, and each unmarked row is then added. Row is set to -3 first,
    ''' and the loop treats a Row still reading -3 as meaning no current row has been chosen yet, so
    ''' the first newly selected row becomes current. Example: 4 rows with 1 and 3 selected give
    ''' marks F,T,F,T, so rows 0 and 2 are selected and Row becomes 0. If every row was selected,
    ''' Row stays -3.
    ''' </summary>
    Private Sub InvertSelection(ByVal grid As Janus.Windows.GridEX.GridEX)

        Dim search(grid.RowCount - 1) As Boolean
        For Each gr As GridEXSelectedItem In grid.SelectedItems
            search(gr.Position) = True

        Next
        grid.SelectedItems.Clear()

        grid.Row = -3

        For r As Integer = 0 To grid.RowCount - 1
            If Not search(r) Then
                If grid.Row = -3 Then
                    grid.Row = r
                End If

                grid.SelectedItems.Add(r)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Opens the designer on its columns tab. Passing True runs one more RefreshList after the one
    ''' the designer path already performs.
    ''' </summary>
    Public Sub CustomizeColumns(ByVal forcerefresh As Boolean)

        OpenDesigner("TabColumns")


        If forcerefresh Then
            MyClass.RefreshList()
        End If


    End Sub



    ''' <summary>
    ''' Flips the pivot visibility preference at key
    ''' "&lt;EntityViewMode&gt;.&lt;EntityTabMode&gt;.Pivot.Visible". Any value other than "TRUE",
    ''' including an empty or missing one, becomes "TRUE". LoadPreferences and RefreshList then
    ''' apply the new value.
    ''' </summary>
    Public Sub TogglePivot()
        Try
            If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Pivot.Visible") = "TRUE" Then
                PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Pivot.Visible", "FALSE")

            Else
                PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Pivot.Visible", "TRUE")

            End If
            LoadPreferences()
            MyClass.RefreshList()

        Catch ex As Exception
            LogError.Write(ex, "ToggleChart")
        End Try

    End Sub
    ''' <summary>
    ''' Opens or closes the pivot panel. The pivot control is created and docked only once and kept
    ''' afterward. A failed creation is logged and leaves the field Nothing, which the later check
    ''' guards. Hiding keeps the control but drops its DataSource.
    ''' </summary>
    Public Sub ShowPivot(ByVal isVisible As Boolean)
        Try

            Me.uiPanelPivot.Closed = Not isVisible
            If isVisible Then

                Try
                    If Me.usrPivotGeneric Is Nothing Then
                        Me.usrPivotGeneric = New usrPivotGeneric(HostApplication, HostFramework, EntityName, Preferences, PreferencesEntity, Me.EntityViewMode, Me.EntityTabMode)
                        Me.usrPivotGeneric.Dock = DockStyle.Fill
                        Me.uiPanelPivotContainer.Controls.Add(Me.usrPivotGeneric)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "ShowPivot:New:usrPivotGeneric")
                End Try
                If Me.usrPivotGeneric IsNot Nothing Then
                    Me.usrPivotGeneric.LoadPreferences(PreferencesEntity)
                    Me.usrPivotGeneric.RefreshPivot(Me.GetDateFromUI(1).ToString, Me.GetDateFromUI(2).ToString)
                End If
            Else
                If Me.usrPivotGeneric IsNot Nothing Then
                    Me.usrPivotGeneric.DataSource = Nothing
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "ShowPivot")
        End Try

    End Sub


    ''' <summary>
    ''' Same toggle as TogglePivot, using the ".Chart.Visible" key.
    ''' </summary>
    Public Sub ToggleChart()
        Try
            If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Chart.Visible") = "TRUE" Then
                PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Chart.Visible", "FALSE")

            Else
                PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Chart.Visible", "TRUE")

            End If
            LoadPreferences()
            MyClass.RefreshList()

        Catch ex As Exception
            LogError.Write(ex, "ToggleChart")
        End Try


    End Sub
    ''' <summary>
    ''' Opens or closes the chart panel, lazily creating the chart control once. Its point-selected
    ''' and RefreshList events are wired only at creation, so repeated calls do not subscribe twice.
    ''' Preferences are reloaded and the chart refreshed on every show; hiding drops its DataSource.
    ''' </summary>
    Public Sub ShowChart(ByVal isVisible As Boolean)
        Try


            Me.uiPanelChart.Closed = Not isVisible
            If isVisible Then

                Try
                    If Me.usrChartGeneric Is Nothing Then
                        Me.usrChartGeneric = New usrChartGeneric(HostApplication, HostFramework, EntityName, Preferences, PreferencesEntity, Me.EntityViewMode, Me.EntityTabMode, Me)
                        Me.usrChartGeneric.Dock = DockStyle.Fill
                        Me.uiPanelChartContainer.Controls.Add(Me.usrChartGeneric)
                        AddHandler Me.usrChartGeneric.EventChartSeriesPointSelected, AddressOf usrChartGeneric_EventChartSeriesPointSelected
                        AddHandler Me.usrChartGeneric.RefreshList, AddressOf MyClass.RefreshList
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "ChartVisible:New:usrChartGeneric")
                End Try
                If Me.usrChartGeneric IsNot Nothing Then
                    Me.usrChartGeneric.LoadPreferences(PreferencesEntity)
                    Me.usrChartGeneric.RefreshChart(Me.GetDateFromUI(1).ToString, Me.GetDateFromUI(2).ToString)
                End If
            Else
                If Me.usrChartGeneric IsNot Nothing Then
                    Me.usrChartGeneric.DataSource = Nothing
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "ShowChart")
        End Try

    End Sub

    ''' <summary>
    ''' With no grouping, offers to open the group-by dialog instead. In table view each call
    ''' expands one level deeper using ExpandMode: 0 expands groups and moves to 1, 1 expands
    ''' records and moves to 2, and at 2 the Expand menu is disabled and further calls change
    ''' nothing. Card view expands cards and leaves ExpandMode unchanged.
    ''' </summary>
    Private Sub ExpandRows()
        Try
            If Me.usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                If MessageBox.Show("Expanding rows only works when you have a goup selected. Would you like to create a group now?", "Gallanex.UI.Impact.v5", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                    OpenGroupBy()

                End If
            Else
                If Me.usrGridExGeneric.GridEX.View = Janus.Windows.GridEX.View.TableView Then
                    Me.mnuCollapse.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuExpand.Enabled = Janus.Windows.UI.InheritableBoolean.True

                    Select Case Me.ExpandMode
                        Case 0
                            Me.usrGridExGeneric.GridEX.ExpandGroups()
                            Me.usrGridExGeneric.GridEX.GroupMode = Janus.Windows.GridEX.GroupMode.Expanded
                            Me.ExpandMode += 1
                        Case 1
                            Me.usrGridExGeneric.GridEX.ExpandRecords()
                            Me.usrGridExGeneric.GridEX.GroupMode = Janus.Windows.GridEX.GroupMode.Expanded
                            Me.ExpandMode += 1
                    End Select
                    If Me.ExpandMode = 2 Then Me.mnuExpand.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Else
                    Me.usrGridExGeneric.GridEX.ExpandCards()
                End If


            End If

        Catch ex As Exception
            LogError.Write(ex, "ExpandRows")
        End Try
    End Sub


    ''' <summary>
    ''' Mirrors ExpandRows one level at a time. Mode 2 or higher collapses records and moves down to
    ''' 1, mode 1 collapses groups and moves to 0, and mode 0 collapses groups only when groups are
    ''' expandable, keeping 0. Both menus are re-enabled on every table-view call, so Expand works
    ''' again after a collapse.
    ''' </summary>
    Private Sub CollpaseRows()
        Try
            If Me.usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                If MessageBox.Show("Collapsing rows only works when you have a goup selected. Would you like to create a group now?", "Gallanex.UI.Impact.v5", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                    OpenGroupBy()

                End If
            Else
                If Me.usrGridExGeneric.GridEX.View = Janus.Windows.GridEX.View.TableView Then
                    Me.mnuCollapse.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    Me.mnuExpand.Enabled = Janus.Windows.UI.InheritableBoolean.True

                    Select Case Me.ExpandMode
                        Case 0
                            If Me.usrGridExGeneric.GridEX.ExpandableGroups = Janus.Windows.GridEX.InheritableBoolean.True Then
                                Me.usrGridExGeneric.GridEX.CollapseGroups()
                                Me.usrGridExGeneric.GridEX.GroupMode = Janus.Windows.GridEX.GroupMode.Collapsed
                            End If
                        Case 1
                            Me.usrGridExGeneric.GridEX.CollapseGroups()
                            Me.ExpandMode -= 1

                        Case Else
                            Me.usrGridExGeneric.GridEX.CollapseRecords()
                            Me.ExpandMode -= 1

                    End Select
                Else
                    Me.usrGridExGeneric.GridEX.CollapseCards()

                End If
            End If


        Catch ex As Exception
            LogError.Write(ex, "CollpaseRows")
        End Try
    End Sub


    ''' <summary>
    ''' Keeps only the selected rows. The same marking pass as InvertSelection selects every row
    ''' that was not selected, AllowDelete is forced on so Delete removes them, and the previous
    ''' AllowDelete value is restored. The remaining rows are then all selected and the lookup for
    ''' the host table runs with True as its first argument. Host tables other than the four listed
    ''' run no lookup.
    ''' </summary>
    Private Sub uibtnLookupSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uibtnLookupSelected.Click

        Try

            GridEXRemoveHandlers()
            Dim searcharray(Me.usrGridExGeneric.GridEX.RowCount - 1) As Boolean
            For Each gr As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
                searcharray(gr.Position) = True
            Next
            Me.usrGridExGeneric.GridEX.SelectedItems.Clear()
            Me.usrGridExGeneric.GridEX.Row = -3
            For r As Integer = 0 To Me.usrGridExGeneric.GridEX.RowCount - 1
                If Not searcharray(r) Then
                    If Me.usrGridExGeneric.GridEX.Row = -3 Then
                        Me.usrGridExGeneric.GridEX.Row = r
                    End If
                    Me.usrGridExGeneric.GridEX.SelectedItems.Add(r)
                End If
            Next
            Dim AllowDelete As Janus.Windows.GridEX.InheritableBoolean = Me.usrGridExGeneric.GridEX.AllowDelete
            Me.usrGridExGeneric.GridEX.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            Me.usrGridExGeneric.GridEX.Delete()
            Me.usrGridExGeneric.GridEX.AllowDelete = AllowDelete
            ' Reselects every remaining record row and refills TagModeList when the tag panel is
            ' visible, so the lookup receives the surviving rows as its selection.
            uiButtonTagAll_Click(Nothing, Nothing)
            Select Case Me.HostTableName
                Case ACTData.ACTTableName.Contacts
                    LookupContacts(True, False, False)
                Case ACTData.ACTTableName.Companies
                    LookupCompanies(True, False, False)
                Case ACTData.ACTTableName.Groups
                    LookupGroups(True, False, False)
                Case ACTData.ACTTableName.Opportunities
                    LookupOpportunities(True, False, False)

            End Select
            GridEXAddHandlers()


        Catch ex As Exception
            LogError.Write(ex, "uibuttonLookupSelected_Click")


        End Try

    End Sub




    ''' <summary>
    ''' Removes the selected rows from the list and reruns the host table's lookup with False as its
    ''' first argument. When the current row is a group header and the user confirms, the group is
    ''' expanded and every child row is added to the selection first. If the user declines, Delete
    ''' still runs on whatever was already selected. The tag list, the selected-count label and the
    ''' current row (set to the -3 marker) are reset afterward, and the navigation bar is updated.
    ''' </summary>
    Private Sub uiBtnOmitSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOmitSelected.Click
        Try

            Dim currentAllowDelete As Janus.Windows.GridEX.InheritableBoolean = Me.usrGridExGeneric.GridEX.AllowDelete
            GridEXRemoveHandlers()
            Me.usrGridExGeneric.GridEX.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
            Dim gr As GridEXRow = Nothing
            gr = Me.usrGridExGeneric.GridEX.GetRow()
            If gr IsNot Nothing AndAlso gr.RowType = RowType.GroupHeader Then
                ' N0 formats the child count with thousands separators, for example 1,250.
                If MessageBox.Show("Remove all " & gr.Children.ToString("N0") & " rows from the selected group named '" & gr.GroupValue & "'?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    gr.Expanded = True

                    For Each grc As GridEXRow In gr.GetChildRows()
                        Me.usrGridExGeneric.GridEX.SelectedItems.Add(grc.Position)
                    Next
                End If
            End If
            Me.usrGridExGeneric.GridEX.Delete()

            Me.TagModeList.Clear()
            Me.lblSelectedText.Text = "Selected 0"
            ' AllowDelete is restored right after the delete, so the grid's own delete setting
            ' applies again for later user edits.
            Me.usrGridExGeneric.GridEX.AllowDelete = currentAllowDelete
            uiButtonTagAll_Click(Nothing, Nothing)
            Select Case Me.HostTableName
                Case ACTData.ACTTableName.Contacts
                    LookupContacts(False, False, False)
                Case ACTData.ACTTableName.Companies
                    LookupCompanies(False, False, False)
                Case ACTData.ACTTableName.Groups
                    LookupGroups(False, False, False)
                Case ACTData.ACTTableName.Opportunities
                    LookupOpportunities(False, False, False)

            End Select
            Me.usrGridExGeneric.GridEX.Row = -3
            UpdateNavigationBar()


            GridEXAddHandlers()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemoveSelected_Click:GridEX_Files.Delete")

        End Try

    End Sub



End Class
