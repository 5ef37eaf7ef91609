' Links a chart, a Janus grid and a filter editor inside one user control. Picking a chart point
' selects the grid rows whose date column meets that point's filter, with the grid's
' SelectionChanged handler detached while the selection is rebuilt. The show and hide routines
' switch the list, toolbar, query panel and filter panels, store some choices in preferences and
' then refresh the options and the list. The filter routines open the filter manager, store named
' filters, clear the filter or toggle the filter row, and save preferences after each of these
' changes. The editor's value lists come from an Act pick list, a distinct-value SQL query or the
' product list, and FilterPanelUpdate decides whether the panel may close while a filter is
' applied.
#Region " Imports "
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.PickLists
Imports System.Data
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports System.Linq
Imports DevExpress.XtraCharts
Imports Gallanex.Common
Imports System.Collections.Generic


#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl




    ''' <summary>
    ''' Ignores events for other entities, comparing the names without regard to case. It then
    ''' selects every record row whose value in dataFilter.ColumnName meets dataFilter.Condition
    ''' against dataFilter.Value read as a date. Any condition not listed in the Select Case leaves
    ''' bIsValid False, so no row is selected for it.
    ''' </summary>
    Private Sub usrChartGeneric_EventChartSeriesPointSelected(ByVal EntityName As String, ByVal ChartControl As DevExpress.XtraCharts.ChartControl, ByVal SeriesPoint As SeriesPoint, ByVal dataFilter As DataFilter)
        Try
            If EntityName.ToUpper <> Me.EntityName.ToUpper Then Return

            ' Detaching the handler keeps GridEX1_SelectionChanged from firing for each row added
            ' below. It is reattached after the loop and again in the Catch.
            RemoveHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged

            ' The old selection is cleared first, so afterwards only rows matching this point are
            ' selected.
            usrGridExGeneric.GridEX.SelectedItems.Clear()
            Dim i As Integer
            For i = 0 To usrGridExGeneric.GridEX.RowCount - 1
                Dim grdRow As Janus.Windows.GridEX.GridEXRow = usrGridExGeneric.GridEX.GetRow(i)
                ' Group and other non-record rows are skipped, but i still counts them.
                ' SelectedItems.Add therefore receives the grid row position, not a record count.
                If grdRow.RowType = Janus.Windows.GridEX.RowType.Record Then


                    Dim columnName As String = dataFilter.ColumnName
                    Dim condtion As DevExpress.XtraCharts.DataFilterCondition = dataFilter.Condition
                    Dim val = dataFilter.Value
                    ' If the chart's diagram is not an XYDiagram this cast throws. Control then
                    ' jumps to the Catch with the selection already cleared.
                    Dim unit = CType(ChartControl.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeMeasureUnit
                    Dim bIsValid = False


                    Select Case condtion
                        Case DevExpress.XtraCharts.DataFilterCondition.Equal
                            ' Equal, LessOrEqual and NotEqual compare calendar dates only, dropping
                            ' the time on both sides. The other conditions compare the raw cell value
                            ' with midnight of the chosen date. So a cell at 10:30 on the chosen day
                            ' counts as Greater.
                            bIsValid = Convert.ToDateTime(CType(grdRow.DataRow.row, DataRow).Item(dataFilter.ColumnName)).Date = (Convert.ToDateTime(dataFilter.Value).Date)
                        Case DevExpress.XtraCharts.DataFilterCondition.Greater
                            bIsValid = CType(grdRow.DataRow.row, DataRow).Item(dataFilter.ColumnName) > (Convert.ToDateTime(dataFilter.Value).Date)
                        Case DevExpress.XtraCharts.DataFilterCondition.GreaterOrEqual
                            bIsValid = CType(grdRow.DataRow.row, DataRow).Item(dataFilter.ColumnName) >= (Convert.ToDateTime(dataFilter.Value).Date)
                        Case DevExpress.XtraCharts.DataFilterCondition.Less
                            bIsValid = CType(grdRow.DataRow.row, DataRow).Item(dataFilter.ColumnName) < (Convert.ToDateTime(dataFilter.Value).Date)
                        Case DevExpress.XtraCharts.DataFilterCondition.LessOrEqual
                            bIsValid = Convert.ToDateTime(CType(grdRow.DataRow.row, DataRow).Item(dataFilter.ColumnName)).Date <= Convert.ToDateTime(dataFilter.Value).Date
                        Case DevExpress.XtraCharts.DataFilterCondition.NotEqual
                            bIsValid = Convert.ToDateTime(CType(grdRow.DataRow.row, DataRow).Item(dataFilter.ColumnName)).Date <> Convert.ToDateTime(dataFilter.Value).Date

                    End Select
                    ' i is the grid row index, matching the GetRow(i) call above.
                    If bIsValid Then usrGridExGeneric.GridEX.SelectedItems.Add(i)

                End If


            Next
            ' Scrolls to the first selected row so the match can be seen. Nothing scrolls when no
            ' row matched.
            If usrGridExGeneric.GridEX.SelectedItems.Count > 0 Then

                usrGridExGeneric.GridEX.EnsureVisible(usrGridExGeneric.GridEX.SelectedItems(0).Position)
            End If

            AddHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged
        Catch ex As Exception
            LogError.Write(ex, "usrChartGeneric.EventChartSeriesPointSelected")
            ' Removing before adding leaves exactly one attachment, whether or not the failure
            ' happened before the reattach above. Removing a handler that is not attached does
            ' nothing.
            RemoveHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged
            AddHandler usrGridExGeneric.GridEX.SelectionChanged, AddressOf GridEX1_SelectionChanged
        End Try
    End Sub


#Region "--Show List & Toolbar--"
    ''' <summary>
    ''' When shown, the list's split container becomes visible, and a chart or pivot panel that
    ''' fills the view is docked left at half its height to make room. Options are refreshed either
    ''' way. The list is then reloaded only if the host's current view matches HostTableName and the
    ''' control has a parent, or always when there is no host.
    ''' </summary>
    Public Sub ShowList(ByVal isVisible As Boolean)
        Try

            'Set extra settings for pivot grid
            If isVisible Then
                SplitContainerGrid.Visible = True
                If Me.uiPanelChart.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Fill Then
                    ' When the chart panel sits in a group, the whole group is redocked and
                    ' resized instead of the panel.
                    If Not Me.uiPanelChart.ParentGroup Is Nothing Then
                        Me.uiPanelChart.ParentGroup.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Left
                        ' The / operator gives a Double that is implicitly converted. A height of
                        ' 601 gives 300.5, which rounds to even, 300.
                        Me.uiPanelChart.ParentGroup.Height = Me.uiPanelChart.Height / 2
                    Else
                        Me.uiPanelChart.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Left
                        Me.uiPanelChart.Height = Me.uiPanelChart.Height / 2
                    End If
                End If
                If Me.uiPanelPivot.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Fill Then
                    Me.uiPanelPivot.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Left
                    Me.uiPanelPivot.Height = Me.uiPanelPivot.Height / 2
                End If
            Else
                SplitContainerGrid.Visible = False
            End If

            RefreshOptionsUI()
            'Data refresh required
            If Not HostApplication Is Nothing Then
                ' Each case pairs an Act view interface name with its table. A mismatched table or
                ' an unlisted view causes no reload. The Parent check skips the reload while the
                ' control is not placed on a form.
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactListView"
                        If HostTableName = ACTData.ACTTableName.Contacts Then
                            If Not Me.Parent Is Nothing Then
                                Me.RefreshList()
                            End If
                        End If
                    Case "Act.UI.ICompanyListView"
                        If HostTableName = ACTData.ACTTableName.Companies Then
                            If Not Me.Parent Is Nothing Then
                                Me.RefreshList()
                            End If
                        End If
                    Case "Act.UI.IGroupListView"
                        If HostTableName = ACTData.ACTTableName.Groups Then
                            If Not Me.Parent Is Nothing Then
                                Me.RefreshList()
                            End If
                        End If
                    Case "Act.UI.IOpportunityView"
                        If HostTableName = ACTData.ACTTableName.Opportunities Then
                            If Not Me.Parent Is Nothing Then
                                Me.RefreshList()
                            End If
                        End If
                    Case "Act.UI.ITaskView"
                        If HostTableName = ACTData.ACTTableName.Tasks Then
                            If Not Me.Parent Is Nothing Then
                                Me.RefreshList()
                            End If
                        End If
                End Select
            Else
                ' Without a host application there is no view to match, so the list is always
                ' reloaded.
                Me.RefreshList()
            End If

        Catch ex As Exception
            LogError.Write(ex, "ShowList")
        End Try
       
    End Sub

    ''' <summary>
    ''' Stores "TRUE" or "FALSE" under "Toolbar.Visible". Options and the list are refreshed only
    ''' when the toolbar is shown; hiding it triggers no reload.
    ''' </summary>
    Public Sub ShowToolbar(ByVal isVisible As Boolean)
        Try
            uiToolbarV5.Visible = isVisible
            If isVisible = True Then
                Me.PreferencesEntity.SetValue("Toolbar.Visible", "TRUE")
            Else
                Me.PreferencesEntity.SetValue("Toolbar.Visible", "FALSE")
            End If
            If isVisible Then
                Me.RefreshOptionsUI()
                Me.RefreshList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "SHowToolbar")
        End Try
    End Sub

    ''' <summary>
    ''' Records the request under "Show Query" and hands it to FilterPanelUpdate, which makes the
    ''' final decision on the panel's visibility.
    ''' </summary>
    Public Sub ShowQuery(ByVal isVisible As Boolean)
        Try

            If isVisible = True Then
                PreferencesEntity.SetValue("Show Query", "TRUE")
                Me.FilterPanelUpdate(isVisible)
            Else
                PreferencesEntity.SetValue("Show Query", "FALSE")
                Me.FilterPanelUpdate(isVisible)
            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowQuery")
        End Try
    End Sub
    ''' <summary>
    ''' Closed and Visible are set together for all six panels so both states agree.
    ''' </summary>
    Public Sub ShowFilterPanels(ByVal isVisible As Boolean)
        Try
            Me.uiPanelDates.Closed = Not isVisible
            Me.uiPanelUsers.Closed = Not isVisible
            Me.uiPanelCustom1.Closed = Not isVisible
            Me.uiPanelCustom2.Closed = Not isVisible
            Me.uiPanelColorRules.Closed = Not isVisible
            Me.uiPanelQuery.Closed = Not isVisible
            Me.uiPanelDates.Visible = isVisible
            Me.uiPanelUsers.Visible = isVisible
            Me.uiPanelCustom1.Visible = isVisible
            Me.uiPanelCustom2.Visible = isVisible
            Me.uiPanelColorRules.Visible = isVisible
            Me.uiPanelQuery.Visible = isVisible
        Catch ex As Exception
            LogError.Write(ex, "ShowPanels")
        End Try
    End Sub
    Public Sub AutoHideFilterPanels(ByVal isHidden As Boolean)
        Try
            Me.uiPanelDates.AutoHide = isHidden
            Me.uiPanelUsers.AutoHide = isHidden
            Me.uiPanelCustom1.AutoHide = isHidden
            Me.uiPanelCustom2.AutoHide = isHidden
            Me.uiPanelColorRules.AutoHide = isHidden
            Me.uiPanelQuery.AutoHide = isHidden
        Catch ex As Exception
            LogError.Write(ex, "AutoHideFilterPanels")
        End Try
    End Sub

#End Region

#Region "--Filters--"
    ''' <summary>
    ''' Runs as the menu opens. The filter-row item's check reflects the grid's current filter mode,
    ''' and Save and Clear are enabled only while a filter condition exists.
    ''' </summary>
    Private Sub mnuFilter_Popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        If usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
            mnuQueryFilterRow.Checked = True
        Else
            mnuQueryFilterRow.Checked = False
        End If

        If usrGridExGeneric.GridEX.RootTable.FilterCondition Is Nothing Then
            mnuQuerySave.Enabled = Janus.Windows.UI.InheritableBoolean.False
            mnuQueryClear.Enabled = Janus.Windows.UI.InheritableBoolean.False
        Else
            mnuQuerySave.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuQueryClear.Enabled = Janus.Windows.UI.InheritableBoolean.True
        End If
    End Sub

    ''' <summary>
    ''' Opens the filter manager modally on the grid, then saves preferences so any edits made in
    ''' the dialog persist.
    ''' </summary>
    Private Sub FilterList()
        Dim f = New Gallanex.Common.GridEx.frmFilterManage(usrGridExGeneric.GridEX)
        f.ShowDialog()
        f.Dispose()
        SavePreferences()
    End Sub
    Private Sub FilterManager()
        Dim f = New Gallanex.Common.GridEx.frmFilterManage(usrGridExGeneric.GridEX)
        f.ShowDialog()
        f.Dispose()
        SavePreferences()
    End Sub
    ''' <summary>
    ''' Returns at once when no filter is active. If the name prompt is cancelled, nothing is stored
    ''' or saved.
    ''' </summary>
    Private Sub FilterSave()
        Try
            If usrGridExGeneric.GridEX.RootTable.FilterCondition Is Nothing Then
                Return
            End If


            Dim frm = New frmDataEntryTextBox
            frm.label1.Text = "Enter the query name"
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim filter As New Janus.Windows.GridEX.GridEXStoredFilter

                ' The stored filter keeps the condition's text as Description and the typed name
                ' in Tag. A fresh GUID goes in Key, so two filters with the same name do not
                ' clash.
                filter.Description = Me.usrGridExGeneric.GridEX.RootTable.FilterCondition.FilterCondition.ToString
                filter.Tag = frm.TextBox1.Text.ToString
                filter.Key = Guid.NewGuid().ToString
                ' Cloning means later edits to the active filter do not change the saved copy.
                filter.FilterCondition = Me.usrGridExGeneric.GridEX.RootTable.FilterCondition.FilterCondition.Clone
                usrGridExGeneric.GridEX.RootTable.StoredFilters.Add(filter)
                SavePreferences()
            End If

        Catch ex As Exception
            LogError.Write(ex, "mnuFilterSave_Click")
        End Try
    End Sub
    Private Sub FilterClear()
        Try
            usrGridExGeneric.GridEX.RootTable.FilterCondition = Nothing
            SavePreferences()
        Catch ex As Exception
            LogError.Write(ex, "FilterClear")
        End Try
    End Sub
    ''' <summary>
    ''' Toggles the filter row between Automatic and None through FilterRowUpdateUI, then persists
    ''' the choice.
    ''' </summary>
    Private Sub FilterRow()
        Try
            If usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                FilterRowUpdateUI(Janus.Windows.GridEX.FilterMode.None)

            Else
                FilterRowUpdateUI(Janus.Windows.GridEX.FilterMode.Automatic)

            End If
            SavePreferences()
        Catch ex As Exception
            LogError.Write(ex, "FilterRow")
        End Try
    End Sub
    ''' <summary>
    ''' Supplies the dropdown values for a filter condition, but only for columns whose Tag is set;
    ''' Tag's members are late-bound. The pick list named by Tag is tried first. Otherwise distinct
    ''' column values are read from the database, and the product column finally gets the Act
    ''' product names. The value list is marked present even when it ends up empty.
    ''' </summary>
    Private Sub FilterEditor1_FetchFieldValues(ByVal sender As Object, ByVal e As Janus.Windows.FilterEditor.FetchFieldValuesEventArgs) Handles FilterEditor1.FetchFieldValues
        Try

            'Not working for lookup fields
            If Not CType(e.FilterCondition.Field, GridEXColumn).Tag Is Nothing Then
                Dim items As New GridEXValueListItemCollection
                'Check if a pick list is available
                Dim picklist As PickList = HostFramework.PickLists.GetPickLists.Item(CType(e.FilterCondition.Field, GridEXColumn).Tag)
                If Not picklist Is Nothing Then
                    For Each o As PickListItem In picklist.Items
                        items.Add(New GridEXValueListItem(o.Value.ToString, o.Value.ToString))
                    Next
                Else
                    Dim tName As String = CType(e.FilterCondition.Field, GridEXColumn).Tag.Tablename
                    ' Both prefixes are checked in turn, so "CUST_TBL_ORDERS" becomes "TBL_ORDERS"
                    ' and then "ORDERS".
                    If tName.StartsWith("CUST_") Then tName = tName.Substring(5)
                    If tName.StartsWith("TBL_") Then tName = tName.Substring(4)
                    Dim fName As String = String.Empty
                    fName = CType(e.FilterCondition.Field, GridEXColumn).Tag.ColumnName
                    ' A failure while reading Alias is swallowed, leaving ColumnName in use.
                    Try
                        If Not CType(e.FilterCondition.Field, GridEXColumn).Tag.Alias Is Nothing Then
                            fName = CType(e.FilterCondition.Field, GridEXColumn).Tag.Alias
                        End If
                    Catch ex As Exception

                    End Try

                    If fName.ToUpper = "MANAGERUSERNAME".ToUpper Then fName = "Record_Manager"


                    ' The match is exact and case-sensitive after prefix stripping.
                    ' "DBO.TBL_ACCESSOR" does not start with "TBL_", so it reaches its case
                    ' unchanged.
                    Select Case tName
                        Case "VWT_OPPORTUNITY_STAGE_PROCESS"
                            tName = "Stage"
                        Case "VWT_OPPORTUNITY_ASSOCIATED_DATA"
                            tName = "Opportunity"
                        Case "DBO.TBL_ACCESSOR"
                            tName = "ACCESSOR"
                    End Select
                    If Not fName Is Nothing Then
                        'Get the data from field values
                        Dim sDataQuery As String = String.Empty
                        ' The inner query takes up to 1000 distinct non-null values in sort order,
                        ' and the outer query reads them from the derived table. Each name is
                        ' bracketed with "]" doubled, so "A]B" becomes [A]]B] and stays one
                        ' identifier.
                        sDataQuery = "SELECT TOP 1000 [" & fName.Replace("]", "]]") & "] FROM (SELECT DISTINCT TOP 1000 [" & fName.Replace("]", "]]") & "] FROM [" & tName.Replace("]", "]]") & "] WHERE ([" & fName.Replace("]", "]]") & "] IS NOT NULL ) ORDER BY [" & fName.Replace("]", "]]") & "]) derivedtbl_1 "
                        Dim data As DataSet = Gallanex.Common.Data.SQL.getSQLDataSet(Me.HostFramework, Me.EntityDataMode, sDataQuery)
                        For Each r As DataRow In data.Tables(0).Rows
                            ' Values whose text is empty are skipped. Each item keeps the original
                            ' typed value and shows its text.
                            If r.Item(0).ToString <> String.Empty Then
                                items.Add(New GridEXValueListItem(r.Item(0), r.Item(0).ToString))
                            End If
                        Next
                    End If

                    ' For this column any values read from the query are discarded and replaced
                    ' with the host's product names.
                    If CType(e.FilterCondition.Field, GridEXColumn).Tag.Name = "VWT_OPPORTUNITY_ASSOCIATED_DATA.PRODUCT" Then
                        items.Clear()

                        For Each p As Act.Framework.Opportunities.Product In HostFramework.Products.GetProducts(Nothing)
                            items.Add(New GridEXValueListItem(p.Name, p.Name))
                        Next
                    End If

                   
                End If

                e.HasValueList = Janus.Windows.FilterEditor.TriState.True
                e.ValueList = items
            End If

        Catch ex As Exception
            LogError.Write(ex, "FilterEditor1_FetchFieldValues")
        End Try
    End Sub
    ''' <summary>
    ''' Removes any active filter, runs FindNow for the given field and value, then opens the filter
    ''' panel.
    ''' </summary>
    Public Sub FilterPanelOpenAndSet(ByVal FieldName As String, ByVal val As String)
        Try
            'Clear filters on the screen and we dont want to apply any filters
            usrGridExGeneric.GridEX.RootTable.FilterCondition = Nothing
            usrGridExGeneric.FindNow(FieldName, val)
            FilterPanelUpdate(True)
        Catch ex As Exception
            LogError.Write(ex, "FilterPanelOpenAndSet")
        End Try
    End Sub
    Friend Sub FilterPanelUpdate(ByVal isVisible As Boolean)
        Try

            ' The editor is bound to the grid only the first time; later calls keep the existing
            ' source.
            If FilterEditor1.SourceControl Is Nothing Then FilterEditor1.SourceControl = usrGridExGeneric.GridEX
            ' Both handlers are removed before being re-added only when visible, so repeated calls
            ' never attach them twice and a hidden panel leaves them detached.
            RemoveHandler FilterEditor1.FilterConditionChanged, AddressOf GridEXSubEntity_FilterApplied
            RemoveHandler FilterEditor1.FilterConditionChanged, AddressOf GridEXSubEntity_FilterConditionChanged
            If isVisible Then
                AddHandler FilterEditor1.FilterConditionChanged, AddressOf GridEXSubEntity_FilterApplied
                AddHandler FilterEditor1.FilterConditionChanged, AddressOf GridEXSubEntity_FilterConditionChanged
            End If

           
            usrGridExGeneric.GridEX.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.WhenValueChanges
            uiPanelFilter.ClientSize = FilterEditor1.PreferredSize

            'updating field types
            For Each c As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                If c.Visible = False Then
                    c.FilterEditType = FilterEditType.NoEdit
                Else
                    If (usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic And isVisible = False) Then
                        c.FilterEditType = FilterEditType.SuggestText
                    Else
                        c.FilterEditType = FilterEditType.Combo
                    End If
                End If
            Next

            ' When hiding, the editor is reloaded with LoadingRow detached, so GridEX1_LoadingRow
            ' does not run for rows loaded during the reload.
            If isVisible = False Then
                RemoveHandler usrGridExGeneric.GridEX.LoadingRow, AddressOf GridEX1_LoadingRow
                FilterEditor1.Reload()
                AddHandler usrGridExGeneric.GridEX.LoadingRow, AddressOf GridEX1_LoadingRow
            End If

            FilterEditor1.AvailableConditionOperators = Janus.Windows.FilterEditor.AvailableConditionOperators.None

            ' With no filter applied, the panel simply follows isVisible.
            If usrGridExGeneric.GridEX.RootTable.FilterApplied Is Nothing Then
                Me.uiPanelFilter.Visible = isVisible
            Else
                'Close the given panel 
                If isVisible = False Then


                    ' A close request with a filter applied clears it in the entity picker unless
                    ' "frmEntityPicker.RememberLastFilter" is "TRUE". On other forms the user is
                    ' asked first. Without a parent form, the panel is forced to stay open.
                    If Not Me.ParentForm Is Nothing Then
                        If TypeOf (Me.ParentForm) Is frmEntityPicker Then
                            If Preferences.GetValue("frmEntityPicker.RememberLastFilter") = "TRUE" Then
                                'Dont remove filter for this panel
                            Else
                                usrGridExGeneric.GridEX.RootTable.FilterCondition = Nothing
                            End If
                        Else
                            If System.Windows.Forms.MessageBox.Show("There is a filter applied to the " & Me.EntityName & " view. Do you want to remove this filter?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                usrGridExGeneric.GridEX.RootTable.FilterCondition = Nothing
                            End If
                        End If
                    Else
                        ''Do not allow to close as filters are applied
                        isVisible = True
                    End If
                End If

                'Update panel in all cases
                Me.uiPanelFilter.Visible = isVisible
            End If

        Catch ex As Exception
            LogError.Write(ex, "UpdateFilterPanelUI")
        End Try
    End Sub
#End Region

End Class
