' Handles the toolbar buttons and show/hide toggles of the generic list view: keeping or omitting
' selected grid rows, showing the pivot, chart, list, toolbar, query, A-Z and filter panels, and
' opening the filter manager. Visibility choices are written to PreferencesEntity or Preferences
' under keys built from EntityViewMode, EntityTabMode and entity names. Several methods then
' re-read those values or call RefreshList, RefreshOptionsUI or SavePreferences so the screen
' follows what was stored. The pivot and chart child controls are created on first show and
' reused, and the chart reports a clicked point back through an event that selects the matching
' grid rows. Grid handlers are detached while rows are bulk-deleted or bulk-selected and attached
' again afterwards.
Imports Act.Framework
Imports Act.UI
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.ExceptionHandlers
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Data
Imports Act.Forms.Mail
Imports Gallanex.Common.Utilities.ValidationHelpers
Imports System.Data
Imports DevExpress.XtraCharts
Imports Gallanex.Common.GridEx.PanelFunctions
Imports Janus.Windows.Common
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Shared.Collections
Imports Act.Shared.Exceptions
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock

Imports Gallanex.UI.Mail
Imports Gallanex.Common.Dashboards

Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Views.frmWaitWindow
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraRichEdit.Forms
Imports Gallanex.Common.Toolkit

Partial Public Class usrViewGeneric
    Inherits UserControl

#Region "New Buttons"


    ''' <summary>
    ''' For the contact, company, group and opportunity tables the reload is handed to the matching
    ''' Lookup method with its first argument True, where uiBtnOmitSelected passes False. For any
    ''' other table the selection is inverted and the newly selected rows are deleted, so only the
    ''' rows the user had selected stay. For example, with rows 0-4 and rows 1 and 3 selected, rows
    ''' 0, 2 and 4 are deleted.
    ''' </summary>
    Private Sub uibtnLookupSelected_Click(sender As Object, e As EventArgs) Handles uibtnLookupSelected.Click

        Try

            Cursor.Current = Cursors.WaitCursor

            ' reload list
            Select Case HostTableName
                Case ACTTableName.ACTContact
                    LookupContacts(True, False, False)
                Case ACTTableName.ACTCompany
                    LookupCompanies(True, False, False)
                Case ACTTableName.ACTGroup
                    LookupGroups(True, False, False)
                Case ACTTableName.ACTOpportunity
                    LookupOpportunities(True, False, False)
                Case Else


                    ' clear binding handler, otherwise updates are made as we remove the records.
                    RemoveGridEXHandlers()

                    ' get list of selected row position
                    Dim rowSelected(0 To usrGridExGeneric.GridEX.RowCount - 1) As Boolean
                    ' Flags are indexed by grid position. With RowCount 0 the array is empty and
                    ' both loops are skipped.
                    For Each item As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                        rowSelected(item.Position) = True
                    Next
                    ' deselects all rows
                    usrGridExGeneric.GridEX.SelectedItems.Clear()
                    ' track current row
                    usrGridExGeneric.GridEX.Row = -3
                    ' loop through each row, 
                    For intRow As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
                        ' if it is not selected, then select it.
                        If rowSelected(intRow) = False Then
                            ' -3 is assigned just before the loop and is used here only as a
                            ' marker that no row has been made current yet, so the first
                            ' unselected row becomes the current row.
                            If usrGridExGeneric.GridEX.Row = -3 Then
                                usrGridExGeneric.GridEX.Row = intRow
                            End If
                            usrGridExGeneric.GridEX.SelectedItems.Add(intRow)
                        End If
                    Next

                    ' AllowDelete is forced on only for the Delete call and the saved setting is
                    ' put back afterwards, so the grid's own delete permission does not block this
                    ' removal.
                    Dim allowDelete As InheritableBoolean = usrGridExGeneric.GridEX.AllowDelete
                    usrGridExGeneric.GridEX.AllowDelete = InheritableBoolean.True
                    usrGridExGeneric.GridEX.Delete()     ' deletes the selected rows.
                    usrGridExGeneric.GridEX.AllowDelete = allowDelete

                    ' reset all records & update the GridEX
                    uiButtonTagAll_Click(Nothing, Nothing)

                    ' reattach datasource
                    AddGridEXHandlers()

            End Select

            ' Runs for every table and clears whatever selection is left after the reload or
            ' deletion.
            GridEXSelectNone(usrGridExGeneric.GridEX)

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            LogError.Write(ex, "uibuttonLookupSelected_Click")
        End Try

    End Sub


    ''' <summary>
    ''' Deletes the selected rows outright, then tags all remaining records, reloads through the
    ''' table's Lookup method with all flags False, untags everything and resets the current-row
    ''' marker before updating the navigation bar. Handlers are detached before the delete and
    ''' reattached only at the end, so the whole sequence runs without them.
    ''' </summary>
    Private Sub uiBtnOmitSelected_Click(sender As Object, e As EventArgs) Handles uiBtnOmitSelected.Click
        ' Removes the Selected Records

        Try

            ' The delete permission is saved here and restored right after Delete, as in
            ' uibtnLookupSelected_Click.
            Dim allowDelete As InheritableBoolean = usrGridExGeneric.GridEX.AllowDelete
            usrGridExGeneric.GridEX.AllowDelete = InheritableBoolean.True
            RemoveGridEXHandlers()

            usrGridExGeneric.GridEX.Delete()     ' deletes the selected rows.
            usrGridExGeneric.GridEX.AllowDelete = allowDelete

            ' reset all records & update the GridEX
            uiButtonTagAll_Click(Nothing, Nothing)
            ' Tables other than these four skip the reload and go straight to untagging.
            Select Case HostTableName
                Case ACTTableName.ACTContact
                    LookupContacts(False, False, False)
                Case ACTTableName.ACTCompany
                    LookupCompanies(False, False, False)
                Case ACTTableName.ACTGroup
                    LookupGroups(False, False, False)
                Case ACTTableName.ACTOpportunity
                    LookupOpportunities(False, False, False)
            End Select

            uibtnUntagAll_Click(Nothing, Nothing)

            usrGridExGeneric.GridEX.Row = -3
            UpdateNavigationBar()

            AddGridEXHandlers()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemoveSelected_Click:GridEX_Files.Delete")
        End Try
    End Sub


    ''' <summary>
    ''' Inverts a grid's selection the same way uibtnLookupSelected_Click does, but deletes nothing.
    ''' Every row not in SelectedItems becomes selected, previously selected rows are dropped, and
    ''' the first newly selected row becomes current. If every row was selected, nothing ends up
    ''' selected and Row stays -3.
    ''' </summary>
    Private Sub InvertSelection(grid As GridEX)

        ' get list of selected row position
        Dim rowSelected(0 To grid.RowCount - 1) As Boolean
        For Each item As GridEXSelectedItem In grid.SelectedItems
            rowSelected(item.Position) = True
        Next
        ' deselects all rows
        grid.SelectedItems.Clear()
        ' track current row
        grid.Row = -3
        ' loop through each row, 
        For intRow As Integer = 0 To grid.RowCount - 1
            ' if it is not selected, then select it.
            If rowSelected(intRow) = False Then
                If grid.Row = -3 Then
                    grid.Row = intRow
                End If
                grid.SelectedItems.Add(intRow)
            End If
        Next

    End Sub

#End Region


#Region "Toggles"

    ''' <summary>
    ''' Flips the stored Pivot.Visible flag for the current view and tab. Any stored value other
    ''' than TRUE counts as hidden and is turned into TRUE. The list is refreshed only when the
    ''' pivot is being switched on, not when it is hidden.
    ''' </summary>
    Public Sub TogglePivot()
        Try
            Dim requiresRefresh As Boolean = True

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Visible") = "TRUE" Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Visible", "FALSE")
                requiresRefresh = False
            Else
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Visible", "TRUE")
                requiresRefresh = True
            End If
            ' The flag is read back after the write. Only the exact text FALSE hides the pivot,
            ' and any other value shows it.
            ShowPivot(IIf(PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Visible") = "FALSE", False, True))

            If requiresRefresh Then
                Me.RefreshList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ToggleChart")
        End Try
    End Sub

    ''' <summary>
    ''' Opens or closes the pivot panel. The pivot control is built once, on first show, from this
    ''' view's preferences and modes, and then reused. Each show reloads its preferences and
    ''' refreshes it for the dates from GetDateFromPrefs(1) and GetDateFromPrefs(2). Hiding only
    ''' clears its DataSource and keeps the control.
    ''' </summary>
    Public Sub ShowPivot(ByVal isVisible As Boolean)
        Try
            uiPanelPivot.Closed = Not isVisible
            If isVisible Then

                ' A creation error is logged here so the method carries on, and the Nothing check
                ' below then skips loading and refreshing.
                Try
                    If usrPivotGeneric Is Nothing Then
                        usrPivotGeneric = New usrPivotGeneric(HostApplication, HostFramework, EntityName, Preferences, PreferencesEntity, EntityViewMode, EntityTabMode)
                        usrPivotGeneric.Dock = DockStyle.Fill
                        uiPanelPivotContainer.Controls.Add(usrPivotGeneric)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "ShowPivot:New:usrPivotGeneric")
                End Try

                If Not usrPivotGeneric Is Nothing Then
                    usrPivotGeneric.LoadPreferences(PreferencesEntity)


                    usrPivotGeneric.RefreshPivot(GetDateFromPrefs(1).ToString, GetDateFromPrefs(2).ToString)

                End If
            Else
                If Not usrPivotGeneric Is Nothing Then
                    usrPivotGeneric.DataSource = Nothing

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowPivot")
        End Try

    End Sub


    ''' <summary>
    ''' Applies the same toggle rule as TogglePivot to the Chart.Visible key: only a stored TRUE is
    ''' switched off, and only switching on triggers RefreshList.
    ''' </summary>
    Public Sub ToggleChart()
        Try
            Dim requiresRefresh As Boolean = True

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Visible") = "TRUE" Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Visible", "FALSE")
                requiresRefresh = False
            Else
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Visible", "TRUE")
                requiresRefresh = True
            End If
            ShowChart(IIf(PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Visible") = "FALSE", False, True))

            If requiresRefresh Then
                Me.RefreshList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ToggleChart")
        End Try
    End Sub

    ''' <summary>
    ''' Works like ShowPivot but for the chart panel. The chart also receives this view as its last
    ''' argument. Its two events are wired only when the control is created, so repeated shows never
    ''' attach them twice. Its RefreshList event calls straight into this view's RefreshList.
    ''' </summary>
    Public Sub ShowChart(ByVal isVisible As Boolean)
        Try
            uiPanelChart.Closed = Not isVisible
            If isVisible Then

                Try
                    If usrChartGeneric Is Nothing Then
                        usrChartGeneric = New usrChartGeneric(HostApplication, HostFramework, EntityName, Preferences, PreferencesEntity, EntityViewMode, EntityTabMode, Me)
                        usrChartGeneric.Dock = DockStyle.Fill
                        uiPanelChartContainer.Controls.Add(usrChartGeneric)

                        AddHandler usrChartGeneric.EventChartSeriesPointSelected, AddressOf usrChartGeneric_EventChartSeriesPointSelected
                        AddHandler usrChartGeneric.RefreshList, AddressOf RefreshList
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "ChartVisible:New:usrChartGeneric")
                End Try

                If Not usrChartGeneric Is Nothing Then
                    usrChartGeneric.LoadPreferences(PreferencesEntity)


                    usrChartGeneric.RefreshChart(GetDateFromPrefs(1).ToString, GetDateFromPrefs(2).ToString)

                End If
            Else
                If Not usrChartGeneric Is Nothing Then
                    usrChartGeneric.DataSource = Nothing

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowChart")
        End Try

    End Sub


    ''' <summary>
    ''' Selects the grid records that match the date filter of the clicked chart point. Events
    ''' raised for another entity are ignored, and the names are compared without regard to case.
    ''' Only Record rows are tested, so group and other row types are never selected.
    ''' </summary>
    Private Sub usrChartGeneric_EventChartSeriesPointSelected(EntityName As String, ChartControl As ChartControl, SeriesPoint As SeriesPoint, dataFilter As DataFilter)
        Try
            If Not EntityName.ToUpper = Me.EntityName.ToUpper Then Exit Sub

            ' SelectionChanged is detached while rows are cleared and added one by one, so
            ' GridEX1_SelectionChanged does not run for each change. It is reattached once, after
            ' the loop.
            RemoveHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged

            usrGridExGeneric.GridEX.SelectedItems.Clear()
            For intRow As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
                Dim getRow As GridEXRow = usrGridExGeneric.GridEX.GetRow(intRow)

                If getRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                    Dim s As String = dataFilter.ColumnName
                    Dim x As DataFilterCondition = dataFilter.Condition
                    Dim y As Object = dataFilter.Value
                    Dim bVal As Boolean = False

                    ' Converting a DBNull cell to a date throws, which ends the loop in the Catch
                    ' with the rows matched so far still selected.
                    Select Case x
                        Case DataFilterCondition.Equal : bVal = Convert.ToDateTime(CType(getRow.DataRow.row, DataRow).Item(dataFilter.ColumnName)).Date = Convert.ToDateTime(dataFilter.Value).Date
                        ' Greater, GreaterOrEqual and Less compare the full row value with midnight
                        ' of the filter date. With a filter of 5 Mar 14:30, Greater still matches a
                        ' row at 5 Mar 09:00. LessOrEqual and NotEqual compare dates only, as Equal
                        ' does. Conditions not listed here select no row.
                        Case DataFilterCondition.Greater : bVal = CType(getRow.DataRow.row, DataRow).Item(dataFilter.ColumnName) > Convert.ToDateTime(dataFilter.Value).Date
                        Case DataFilterCondition.GreaterOrEqual : bVal = CType(getRow.DataRow.row, DataRow).Item(dataFilter.ColumnName) >= Convert.ToDateTime(dataFilter.Value).Date
                        Case DataFilterCondition.Less : bVal = CType(getRow.DataRow.row, DataRow).Item(dataFilter.ColumnName) < Convert.ToDateTime(dataFilter.Value).Date
                        Case DataFilterCondition.LessOrEqual : bVal = Convert.ToDateTime(CType(getRow.DataRow.row, DataRow).Item(dataFilter.ColumnName)).Date <= Convert.ToDateTime(dataFilter.Value).Date
                        Case DataFilterCondition.NotEqual : bVal = Convert.ToDateTime(CType(getRow.DataRow.row, DataRow).Item(dataFilter.ColumnName)).Date <> Convert.ToDateTime(dataFilter.Value).Date
                    End Select
                    If bVal Then
                        usrGridExGeneric.GridEX.SelectedItems.Add(intRow)
                    End If
                End If

            Next
            ' Scrolls to the first selected row, and only when at least one row matched.
            If usrGridExGeneric.GridEX.SelectedItems.Count > 0 Then
                usrGridExGeneric.GridEX.EnsureVisible(usrGridExGeneric.GridEX.SelectedItems(0).Position)

            End If
            AddHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged


        Catch ex As Exception
            LogError.Write(ex, "usrChartGeneric.EventChartSeriesPointSelected")
            ' Removing before adding leaves one SelectionChanged subscription whether the failure
            ' came before or after the handler was detached, because removing a handler that is
            ' not attached does nothing.
            RemoveHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged
            AddHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged
        End Try
    End Sub

    ''' <summary>
    ''' Showing the list makes the grid's split container visible. If the chart or pivot panel was
    ''' filling the view, it is docked to the top at half its height so the grid gets room; when the
    ''' chart sits in a panel group, the group is moved instead. Hiding only hides the container and
    ''' leaves the panels as they are.
    ''' </summary>
    Public Sub ShowList(ByVal isVisible As Boolean)
        Try

            If isVisible Then
                SplitContainerGrid.Visible = True
                If uiPanelChart.DockStyle = PanelDockStyle.Fill Then
                    If Not uiPanelChart.ParentGroup Is Nothing Then
                        uiPanelChart.ParentGroup.DockStyle = PanelDockStyle.Top
                        ' The group's height is half the chart panel's height, for example 600
                        ' gives 300. An odd height such as 601 gives 300.5, which rounds to the
                        ' even 300 when assigned to the Integer height.
                        uiPanelChart.ParentGroup.Height = uiPanelChart.Height / 2

                    Else
                        uiPanelChart.DockStyle = PanelDockStyle.Top
                        uiPanelChart.Height /= 2
                    End If
                End If

                If uiPanelPivot.DockStyle = PanelDockStyle.Fill Then
                    uiPanelPivot.DockStyle = PanelDockStyle.Top
                    uiPanelPivot.Height /= 2
                End If

            Else
                SplitContainerGrid.Visible = False
            End If

            RefreshOptionsUI()

            ' The list is refreshed here only when HostApplication is Nothing. With a host
            ' application set, nothing more happens after RefreshOptionsUI.
            If HostApplication Is Nothing = False Then
            Else
                RefreshList()

            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowList")
        End Try

    End Sub

    ''' <summary>
    ''' The toolbar choice is stored under a key with no view or tab prefix, unlike the chart and
    ''' pivot keys. The options UI is refreshed only when the toolbar is shown.
    ''' </summary>
    Public Sub ShowToolbar(ByVal isVisible As Boolean)
        Try

            uiToolbarV8.Visible = isVisible


            If isVisible Then
                PreferencesEntity.SetValue("Toolbar.Visible", "TRUE")
            Else
                PreferencesEntity.SetValue("Toolbar.Visible", "FALSE")
            End If

            If isVisible Then
                RefreshOptionsUI()
            End If

        Catch ex As Exception
            LogError.Write(ex, "SHowToolbar")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the view up for use as an embedded component: the slider panel is hidden, the chart
    ''' toolbar flag is stored as hidden, and the chart and pivot panels take the entity's display
    ''' name as their caption. ShowToolbar(True) makes the toolbar visible and stores TRUE, and the
    ''' next lines overwrite that stored value with FALSE. The toolbar is therefore shown now while
    ''' the saved preference reads hidden.
    ''' </summary>
    Public Sub ShowAsCompenent()
        Try
            ShowToolbar(True)

            Me.pnlSliderStyle.Visible = False

            PreferencesEntity.SetValue("Toolbar.Visible", "FALSE")
            PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible", "FALSE")
            ' The chart's own toolbar is hidden here only if the chart control already exists.
            If Not usrChartGeneric Is Nothing Then
                usrChartGeneric.UiToolbarChart.Visible = False
            End If

            uiPanelChart.Text = EntityDisplayName
            uiPanelPivot.Text = EntityDisplayName

            RefreshOptionsUI()

        Catch ex As Exception
            LogError.Write(ex, "ShowAsCompenent")
        End Try

    End Sub

    ''' <summary>
    ''' Stores the Show Query flag as TRUE or FALSE and passes the same value to FilterPanelUpdate.
    ''' The two branches differ only in the stored text.
    ''' </summary>
    Public Sub ShowQuery(ByVal isVisible As Boolean)

        Try
            If isVisible Then
                PreferencesEntity.SetValue("Show Query", "TRUE")
                FilterPanelUpdate(isVisible)

            Else
                PreferencesEntity.SetValue("Show Query", "FALSE")

                FilterPanelUpdate(isVisible)

            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowQuery")
        End Try
    End Sub
    ''' <summary>
    ''' Flips the A-Z panel's current visibility. In virtual mode ShowAZPanel keeps the panel hidden
    ''' either way.
    ''' </summary>
    Public Sub TogglePanelAZ()
        Try
            ShowAZPanel(Not usrGridExGeneric.PanelAZVisible)
        Catch ex As Exception
            LogError.Write(ex, "TogglePanelAZ")
        End Try
    End Sub

    ''' <summary>
    ''' In virtual mode the A-Z panel is always hidden and the stored preference is left unchanged.
    ''' </summary>
    Public Sub ShowAZPanel(ByVal isVisible As Boolean)
        Try
            If VirtualMode = True Then
                usrGridExGeneric.PanelAZVisible = False
            Else
                If isVisible Then
                    PreferencesEntity.SetValue("Show AZ Panel", "TRUE")

                    usrGridExGeneric.PanelAZVisible = isVisible
                Else


                    PreferencesEntity.SetValue("Show AZ Panel", "FALSE")

                    usrGridExGeneric.PanelAZVisible = False
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowAZPanel")
        End Try
    End Sub

    ''' <summary>
    ''' Writes to Preferences rather than PreferencesEntity, under the same key ToggleFilterPanels
    ''' uses. ToggleFilterPanels stores TRUE or FALSE there, and stat is stored exactly as given.
    ''' </summary>
    Public Sub SetFilterPanel(stat As String)
        ' Shows/Hides the Filter Panel at the bottom
        Try
            Preferences.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".FilterPanel", stat)


        Catch ex As Exception
            LogError.Write(ex, "CurrentDateRange")
        End Try
    End Sub

    ''' <summary>
    ''' The key is prefixed with the entity name rather than the view and tab, and sRange is stored
    ''' as given.
    ''' </summary>
    Public Sub SetCurrentDateRange(ByVal sRange As String)
        Try
            PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateRange", sRange)

        Catch ex As Exception
            LogError.Write(ex, "CurrentDateRange")
        End Try

    End Sub

    ''' <summary>
    ''' Mobile devices and a calendar host force every panel hidden, whatever isVisible says. Each
    ''' of the six panels gets both Closed and Visible set, so the two properties always agree after
    ''' this call.
    ''' </summary>
    Public Sub ShowFilterPanels(ByVal isVisible As Boolean)
        ' Shows/Hides the Filter Panel at the bottom
        Try

            If Computer.isMobile Then isVisible = False

            If Not ImpactforACT Is Nothing Then
                ' The host is recognised by its string form, which for a type that does not
                ' override ToString is its full type name.
                If ImpactforACT.ToString = "Gallanex.Common.Views.UsrViewCalendar" Then
                    isVisible = False
                End If
            End If

            uiPanelDates.Closed = Not isVisible
            uiPanelUsers.Closed = Not isVisible
            uiPanelCustom1.Closed = Not isVisible
            uiPanelCustom2.Closed = Not isVisible
            uiPanelColorRules.Closed = Not isVisible
            uiPanelQuery.Closed = Not isVisible

            uiPanelDates.Visible = isVisible
            uiPanelUsers.Visible = isVisible
            uiPanelCustom1.Visible = isVisible
            uiPanelCustom2.Visible = isVisible
            uiPanelColorRules.Visible = isVisible
            uiPanelQuery.Visible = isVisible


        Catch ex As Exception
            LogError.Write(ex, "ShowPanels")
        End Try
    End Sub

    ''' <summary>
    ''' Sets auto-hide on all six filter panels, then saves the panel layout to the file for this
    ''' entity, view mode and tab mode.
    ''' </summary>
    Public Sub AutoHideFilterPanels(ByVal isHidden As Boolean)
        ' Shows/Hides the Filter Panel at the bottom
        Try
            uiPanelDates.AutoHide = isHidden
            uiPanelUsers.AutoHide = isHidden
            uiPanelCustom1.AutoHide = isHidden
            uiPanelCustom2.AutoHide = isHidden
            uiPanelColorRules.AutoHide = isHidden
            uiPanelQuery.AutoHide = isHidden

            PanelSaveLayouts(Preferences.PanelLayoutsFileName(EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)

        Catch ex As Exception
            LogError.Write(ex, "AutoHideFilterPanels")
        End Try
    End Sub

    ''' <summary>
    ''' The new state is the opposite of whether the bottom panel group is visible now, not the
    ''' opposite of the stored value. The value is saved before LoadPreferences, so the reload reads
    ''' the value written here. After that the panel layout is saved and the list is refreshed.
    ''' </summary>
    Public Sub ToggleFilterPanels()
        Try

            If UiPanelGroupBottom.Visible = False Then
                Preferences.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".FilterPanel", "TRUE")

            Else
                Preferences.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".FilterPanel", "FALSE")

                If EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".FilterPanel" = "DetailsView.Contact.Show.Activity.FilterPanel" Or
                    EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".FilterPanel" = "DetailsView.Contact.Show.History.FilterPanel" Or
                    EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".FilterPanel" = "DetailsView.Group.Show.Activity.FilterPanel" Or
                    EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show." & EntityDisplayName & ".FilterPanel" = "DetailsView.Group.Show.History.FilterPanel" Then
                End If
            End If

            SavePreferences()
            LoadPreferences()
            PanelSaveLayouts(Preferences.PanelLayoutsFileName(EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)

            RefreshList()

        Catch ex As Exception
            LogError.Write(ex, "ToggleFilterPanels")
        End Try
    End Sub


    ''' <summary>
    ''' Opens the filter manager modally on the grid, disposes it once it closes, and saves
    ''' preferences whether or not anything changed. There is no Try block, so errors go to the
    ''' caller.
    ''' </summary>
    Private Sub FilterList()
        ' Shows the Manage Filters form


        Dim frm As New frmFilterManage(usrGridExGeneric.GridEX)
        frm.ShowDialog()
        frm.Dispose()
        SavePreferences()
    End Sub

    ''' <summary>
    ''' Does exactly what FilterList does.
    ''' </summary>
    Private Sub FilterManager()
        Dim frm As New frmFilterManage(usrGridExGeneric.GridEX)
        frm.ShowDialog()
        frm.Dispose()
        SavePreferences()

    End Sub

#End Region


End Class
