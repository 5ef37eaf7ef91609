' Wires the filter UI, column context-menu actions and panel/toolbar reset for a generic entity
' view built on a Janus GridEX grid. Filter changes from the filter editor or the grid's filter
' row flow into RefreshList, and then into the navigation bar, pivot and chart. The private filter
' helpers walk Janus condition trees recursively to decide whether a filter touches only the
' entity's own columns. Column actions change the grid and then call LayoutSaveGridEx, so the
' layout file follows each change. Filter-row and toolbar visibility are kept in PreferencesEntity
' under keys built from EntityViewMode and EntityTabMode.
Imports Act.Framework.Database
Imports DevExpress.XtraBars
Imports System.IO
Imports Gallanex.Common.Utilities

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


#Region "Filter Row Stuff"
    Private Sub FilterRowUpdateUI(FilterMode As Janus.Windows.GridEX.FilterMode)
        Try
            ' Applies the requested mode with a 1000 ms delay as a default; the CustomView block
            ' further down replaces all three settings.
            usrGridExGeneric.GridEX.FilterMode = FilterMode
            usrGridExGeneric.GridEX.FilterRowUpdateDelay = 1000
            usrGridExGeneric.GridEX.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.OnValueChangeOrEnterKey
            ' Only visible columns get filter-row operators. Tagged columns whose Tag is a
            ' FieldDescriptor are left unchanged. Untagged columns only get Contains as their
            ' default operator.
            For Each c In usrGridExGeneric.GridEX.RootTable.Columns
                If c.Visible Then
                    If c.Tag IsNot Nothing Then
                        If TypeOf c.Tag Is FieldDescriptor Then
                        Else

                            ' ACTFieldType is read late-bound from the Tag, so any other Tag type
                            ' must expose that member or the whole method falls into the Catch.
                            Dim TypeData = c.Tag.ACTFieldType
                            Dim bLookup As Boolean


                            ' Lookup-like, date/time/money and Boolean columns are handled alike:
                            ' each gets no comparison operator and the loop moves on. Only the
                            ' remaining tagged types reach the Contains lines.
                            bLookup = TypeData = FieldDataType.Guid OrElse TypeData = FieldDataType.Lookup _
                            OrElse TypeData = FieldDataType.MultiLookup OrElse TypeData = FieldDataType.Enumerator _
                            OrElse TypeData = FieldDataType.Iteration

                            If bLookup Then c.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.None : Continue For


                            bLookup = TypeData = FieldDataType.Date OrElse TypeData = FieldDataType.DateTime _
                             OrElse TypeData = FieldDataType.Timer OrElse TypeData = FieldDataType.Time _
                                OrElse TypeData = FieldDataType.Money


                            If bLookup Then c.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.None : Continue For

                            bLookup = TypeData = FieldDataType.Boolean
                            If bLookup Then c.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.None : Continue For

                            c.DefaultFilterRowComparison = Janus.Windows.GridEX.FilterConditionOperator.Contains
                            c.FilterRowComparison = Janus.Windows.GridEX.ConditionOperator.Contains
                        End If
                    Else
                        c.DefaultFilterRowComparison = Janus.Windows.GridEX.FilterConditionOperator.Contains
                    End If
                End If
            Next

            ' CustomView always ends in Automatic mode, with a shorter 500 ms delay and a
            ' current-cell trigger, whatever mode was passed in.
            If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.CustomView Then
                usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                usrGridExGeneric.GridEX.FilterRowUpdateDelay = 500
                usrGridExGeneric.GridEX.FilterRowUpdateMode = Janus.Windows.GridEX.FilterRowUpdateMode.CurrentCellOrEnterKey
            End If

            If usrGridExGeneric.GridEX.FilterRow IsNot Nothing Then
                usrGridExGeneric.GridEX.FilterRow.RowStyle = New Janus.Windows.GridEX.GridEXFormatStyle()
                usrGridExGeneric.GridEX.FilterRow.RowStyle.BackColor = Color.Red
            End If

            ' The saved preference follows the grid's final mode, not the argument. For CustomView
            ' it is always "TRUE". The key has the form "<view mode>.<tab mode>.Show.FilterRow".
            If usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.FilterRow", "TRUE")
            Else
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.FilterRow", "FALSE")
            End If


            ' For any mode other than None, an existing root filter condition is copied back into
            ' the grid. Row -2 is made current, which is the same index FilterApplied selects in
            ' Automatic mode.
            Select Case FilterMode
                Case = Janus.Windows.GridEX.FilterMode.None

                Case Else

                    If usrGridExGeneric.GridEX.RootTable.FilterCondition IsNot Nothing Then
                        usrGridExGeneric.GridEX.Row = -2
                        usrGridExGeneric.GridEX.Col = 0
                        ' The top-level condition's own column and Value1 are written first, then
                        ' each direct child condition's. UpdateData commits the written values.
                        If usrGridExGeneric.GridEX.RootTable.FilterCondition.FilterCondition.Column IsNot Nothing Then
                            usrGridExGeneric.GridEX.SetValue(usrGridExGeneric.GridEX.RootTable.FilterCondition.FilterCondition.Column, usrGridExGeneric.GridEX.RootTable.FilterCondition.FilterCondition.Value1)
                        End If

                        For Each fc As Janus.Windows.GridEX.GridEXFilterCondition In usrGridExGeneric.GridEX.RootTable.FilterCondition.FilterCondition.Conditions
                            usrGridExGeneric.GridEX.SetValue(fc.Column, fc.Value1)
                        Next
                        usrGridExGeneric.GridEX.UpdateData()
                    End If

                    ' The filter editor panel is refreshed only while it is shown.
                    If FilterEditorJanus.Visible Then
                        FilterPanelUpdate(False)
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "UpdateFilterRowUI")
        End Try
    End Sub

#End Region

    Private Sub FilterUpdateUI()

        Try
            ' With the "PANEL" style, the FilterModeSwitch preference and the panel's visibility
            ' are flipped together, so they stay in step. Any other value, including an empty one,
            ' toggles the grid's filter row between Automatic and None instead.
            Select Case PreferencesEntity.GetValue("FilterModeStyle")
                Case "PANEL"
                    If PreferencesEntity.GetValue("FilterModeSwitch") = "TRUE" Then
                        PreferencesEntity.SetValue("FilterModeSwitch", "FALSE")
                        uiPanelFilter.Visible = False
                    Else
                        PreferencesEntity.SetValue("FilterModeSwitch", "TRUE")
                        uiPanelFilter.Visible = True
                    End If
                Case Else
                    If usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                        usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.None
                    Else
                        usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "UsrTasksGridEx:UpdateFilterUI")
        End Try
    End Sub

    Private Sub GridEXSubEntity_FilterConditionChanged(sender As Object, e As EventArgs) Handles FilterEditorJanus.FilterConditionChanged
        Try
            ' PauseFilterChangeEvent lets other code change the editor's condition without
            ' triggering a refresh.
            If PauseFilterChangeEvent Then Exit Sub
            ' When a file named Gallanex.Bypass.txt exists in the working directory, a condition
            ' with no Value1 is ignored. The direct cast throws if the condition is not a
            ' GridEXFilterCondition, and that error is logged.
            If File.Exists("Gallanex.Bypass.txt") Then
                If CType(FilterEditorJanus.FilterCondition, Janus.Windows.GridEX.GridEXFilterCondition).Value1 Is Nothing Then Exit Sub
            End If
            ' The list is refreshed before the navigation bar and lookup indicator are updated.
            RefreshList()
            UpdateNavigationBar()
            RefreshLookupIndicator()
        Catch ex As Exception
            LogError.Write(ex, "GridEXSubEntity_FilterConditionChanged")
        End Try
    End Sub
    Private Sub GridEXSubEntity_FilterApplied(sender As Object, e As EventArgs)
        Try
            Dim Timer As New Stopwatch
            Timer.Start()
            RefreshList()
            ' In Automatic mode the current row is moved to index -2 after the refresh.
            If usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                usrGridExGeneric.GridEX.Row = -2
            End If


            If usrPivotGeneric IsNot Nothing Then
                ' The pivot and chart both get the preference dates at positions 1 and 2 as
                ' strings.
                usrPivotGeneric.RefreshPivot(Me.GetDateFromPrefs(1).ToString, Me.GetDateFromPrefs(2).ToString)
            End If

            If usrChartGeneric IsNot Nothing Then
                If uiPanelChart.Visible Then
                    ' The chart is fed only while its panel is visible. A non-empty filter string
                    ' gets a copy of just the matching rows; an empty one gets the whole
                    ' EntityItems table.
                    Dim FilterCondition = Me.ConvertFilterConditionToString(FilterEditorJanus.FilterCondition, False)
                    If FilterCondition <> String.Empty Then
                        'secondary dataview
                        Dim dv As New System.Data.DataView(oDSEntitySubItems.Tables("EntityItems"), FilterCondition, "", System.Data.DataViewRowState.CurrentRows)
                        Try
                            ' Clone copies the schema without rows, and ImportRow then adds each
                            ' row returned by Select(FilterCondition). For example, 3 matching
                            ' rows out of 50 give the chart a 3-row table.
                            Dim myDataTableSchema As DataTable = oDSEntitySubItems.Tables("EntityItems").Clone
                            For Each row In oDSEntitySubItems.Tables("EntityItems").Select(FilterCondition)
                                myDataTableSchema.ImportRow(row)
                            Next
                            usrChartGeneric.DataSource = myDataTableSchema
                        Catch ex As Exception
                            ' If the filtered copy fails, the series are cleared and the chart is
                            ' given dv.Table, which is the full source table, not the filtered
                            ' view.
                            usrChartGeneric.ChartControl1.Series.Clear()
                            usrChartGeneric.DataSource = dv.Table
                            LogError.Write(ex, "ChartRefresh:DataSource:FilterCondition")
                        End Try
                    Else
                        'secondary dataview
                        Try
                            usrChartGeneric.DataSource = oDSEntitySubItems.Tables("EntityItems")
                        Catch ex As Exception
                            usrChartGeneric.ChartControl1.Series.Clear()
                            usrChartGeneric.DataSource = oDSEntitySubItems.Tables("EntityItems")
                            LogError.Write(ex, "ChartRefresh:DataSource")
                        End Try

                    End If

                    usrChartGeneric.RefreshChart(Me.GetDateFromPrefs(1).ToString, Me.GetDateFromPrefs(2).ToString)
                End If
            End If

            UpdateNavigationBar()
            Timer.Stop()
            ' The elapsed time is shown when it exceeds 2 seconds or when the display-errors file
            ' exists. With the "###.##" format, 3.456 seconds displays as "3.46".
            If Timer.Elapsed.TotalSeconds > 2 Or File.Exists(LogError.DisplayErrorsFileName) Then
                uiPanelDates.Text = "Date Range" & " ( " & Timer.Elapsed.TotalSeconds.ToString("###.##") & " seconds )"
            Else
                uiPanelDates.Text = "Date Range"
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXSubEntity_FilterApplied")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the condition tree uses only this entity's columns. A Nothing condition,
    ''' or one without a Field, counts as True. A condition with no Value1 gives False.
    ''' </summary>
    Private Function FilterCustomTableOnly(ByVal FilterCondition As Janus.Data.IJanusCondition) As Boolean


        Try
            Dim Custom As Boolean = True
            If FilterCondition IsNot Nothing Then
                If FilterCondition.Field IsNot Nothing Then
                    If FilterCondition.Value1 IsNot Nothing Then
                        ' A BETWEEN condition makes the result False, and so does a column whose
                        ' DataMember does not start with the upper-cased entity name plus a space.
                        ' StartsWith is case-sensitive here: for an entity named Orders, "ORDERS
                        ' Total" matches but "Orders Total" does not.
                        If CType(FilterCondition, Janus.Windows.GridEX.GridEXFilterCondition).ToString.ToUpper.Contains(" BETWEEN ") Then Custom = False
                        If Not CType(FilterCondition, Janus.Windows.GridEX.GridEXFilterCondition).Column.DataMember.StartsWith(EntityName.ToUpper & " ") Then Custom = False
                    Else
                        Return False
                    End If
                    If Custom Then
                        ' Each child is checked recursively, and the first failing child returns
                        ' False at once.
                        If FilterCondition.Conditions.Count > 0 Then
                            Dim AndCustom = False

                            For Each FilterConditionChild As Janus.Data.IJanusCondition In FilterCondition.Conditions
                                If FilterCustomTableOnly(FilterConditionChild) Then
                                Else
                                    Return False
                                End If
                            Next
                        End If
                    End If
                End If
            End If
            Return Custom
        Catch ex As Exception
            LogError.Write(ex, "GetFilterCondition")
        End Try
        ' Reached only after an exception, so errors are treated as "custom only".
        Return True
    End Function

    ''' <summary>
    ''' The result can only be 0, 1 or -1, never a true count. It is 1 when the root condition, or
    ''' any child with a Field, passes FilterCustomTableOnly, and -1 after a logged exception.
    ''' </summary>
    Private Function FilterCountFromFilterPanel(ByVal FilterCondition As Janus.Data.IJanusCondition) As Integer

        Try
            Dim Counter As Integer = 0
            If FilterCondition IsNot Nothing Then
                If FilterCondition.Field IsNot Nothing Then

                    ' CType throws rather than returning Nothing when the condition is not a
                    ' GridEXFilterCondition, so such input ends in the Catch and yields -1.
                    If CType(FilterCondition, Janus.Windows.GridEX.GridEXFilterCondition) IsNot Nothing Then
                        If FilterCustomTableOnly(FilterCondition) Then Counter += 1
                    End If

                    If FilterCondition.Conditions.Count > 0 Then
                        Dim AndCustom = False
                        For Each FilterConditionChild As Janus.Data.IJanusCondition In FilterCondition.Conditions
                            If FilterConditionChild IsNot Nothing Then
                                If FilterCustomTableOnly(FilterConditionChild) Then
                                    If FilterConditionChild.Field IsNot Nothing Then Return 1
                                End If
                            End If
                        Next
                    End If
                End If
            End If
            Return Counter
        Catch ex As Exception
            LogError.Write(ex, "FilterCountFromFilterPanel")
        End Try
        Return -1

    End Function


    ''' <summary>
    ''' Flattens the condition tree depth-first, parent before children, into the list that is
    ''' passed in, and returns that same list. A condition without a Field is skipped together with
    ''' its whole subtree. If an exception is logged, the function returns Nothing.
    ''' </summary>
    Private Function AddFilterConditionToArray(ByVal FilterCondition As Janus.Data.IJanusCondition, ByVal GridExFilterArray As ArrayList) As ArrayList
        Try
            If FilterCondition.Field IsNot Nothing Then
                GridExFilterArray.Add(FilterCondition)
                For Each FilterConditionChild As Janus.Data.IJanusCondition In FilterCondition.Conditions
                    AddFilterConditionToArray(FilterConditionChild, GridExFilterArray)
                Next
            End If
            Return GridExFilterArray
        Catch ex As Exception
            LogError.Write(ex, "FilterArrayLFromFilterEditor")
        End Try
    End Function
#Region "Columns Context Menu"
    Friend Sub ResetToolbarandPanels()


        Try
            ' Button2 makes "No" the default answer, so pressing Enter does not reset anything.
            If MessageBox.Show("Reset all panels and toolbars to their default positions?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Dim FilterLocked = PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "Panels.Filter.Locked")
                Try
                    ' Only administrators and managers get every panel reopened. The user is
                    ' looked up once per role comparison.
                    If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Administrator) _
                        Or HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Manager) Then
                        For Each p In UIPanelManager1.Panels
                            p.Closed = False
                        Next
                    End If
                    ' The toolbar is forced visible, then preferences and the panel layout file
                    ' are saved. Each reset step has its own Try, so a failure here does not stop
                    ' the panel reset below.
                    PreferencesEntity.SetValue("Toolbar.Visible", "TRUE")
                    SavePreferences()
                    Gallanex.Common.GridEx.PanelFunctions.PanelSaveLayouts(Preferences.PanelLayoutsFileName(Me.EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)
                Catch ex As Exception
                    LogError.Write(ex, "ResetToolbars")
                End Try
                Try
                    ' After ResetComponentSettings, the six named panels are unhidden, opened and
                    ' docked. The layout file is then saved again, replacing the one written
                    ' above.
                    UIPanelManager1.ResetComponentSettings()
                    uiPanelDates.AutoHide = False
                    uiPanelUsers.AutoHide = False
                    uiPanelCustom1.AutoHide = False
                    uiPanelCustom2.AutoHide = False
                    uiPanelQuery.AutoHide = False
                    uiPanelColorRules.AutoHide = False
                    uiPanelDates.Closed = False
                    uiPanelUsers.Closed = False
                    uiPanelCustom1.Closed = False
                    uiPanelCustom2.Closed = False
                    uiPanelQuery.Closed = False
                    uiPanelColorRules.Closed = False

                    uiPanelDates.DockState = Janus.Windows.UI.Dock.PanelDockState.Dock
                    uiPanelUsers.DockState = Janus.Windows.UI.Dock.PanelDockState.Dock
                    uiPanelCustom1.DockState = Janus.Windows.UI.Dock.PanelDockState.Dock
                    uiPanelCustom2.DockState = Janus.Windows.UI.Dock.PanelDockState.Dock
                    uiPanelQuery.DockState = Janus.Windows.UI.Dock.PanelDockState.Dock
                    uiPanelColorRules.DockState = Janus.Windows.UI.Dock.PanelDockState.Dock
                    Gallanex.Common.GridEx.PanelFunctions.PanelSaveLayouts(Preferences.PanelLayoutsFileName(Me.EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)
                Catch ex As Exception
                    LogError.Write(ex, "ResetPanels")
                End Try


                ' Preferences are reloaded after the layout is saved. In Dashboard mode the six
                ' panels are reopened afterwards, so they end open whatever state the reload
                ' applies.
                LoadPreferences()

                If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.Dashboard Then
                    uiPanelDates.Closed = False
                    uiPanelUsers.Closed = False
                    uiPanelCustom1.Closed = False
                    uiPanelCustom2.Closed = False
                    uiPanelQuery.Closed = False
                    uiPanelColorRules.Closed = False

                End If


                ' DoEvents lets the reset layout repaint before the modal confirmation blocks the
                ' UI.
                Application.DoEvents()
                MessageBox.Show("The panels and toolbars have been reset to the default positions.", "Impact Suite", MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            LogError.Write(ex, "ResetToolbarandPanels")
        End Try
    End Sub
    Private Sub ColumnsBestFitAll()

        PopupMenuColumns.HidePopup()
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Sizes columns to fit both data and header text. ColumnAutoResize is turned off first so
        ' the computed widths are not stretched to the grid width.
        usrGridExGeneric.GridEX.ColumnAutoSizeMode = Janus.Windows.GridEX.ColumnAutoSizeMode.DataAndHeader

        usrGridExGeneric.GridEX.ColumnAutoResize = False
        usrGridExGeneric.GridEX.AutoSizeColumns()
        LayoutSaveGridEx()
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub ColumnsAutoFit()

        PopupMenuColumns.HidePopup()
        System.Windows.Forms.Application.DoEvents()

        ' Toggles fit-to-width. When it is turned off, visible columns are widened by 5 and then
        ' best-fitted, and that best fit already saves the layout once before the save below.
        usrGridExGeneric.GridEX.ColumnAutoResize = Not usrGridExGeneric.GridEX.ColumnAutoResize
        If Not usrGridExGeneric.GridEX.ColumnAutoResize Then

            For Each c As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                If c.Visible Then
                    c.Width = c.Width + 5
                End If
            Next
            ColumnsBestFitAll()
        End If
        LayoutSaveGridEx()
    End Sub
    Private Sub ColumnsPinned(ByVal sText As String)

        PopupMenuColumns.HidePopup()
        System.Windows.Forms.Application.DoEvents()


        ' Only the exact text "Freeze Column" pins a column; any other text unfreezes all columns.
        If sText = "Freeze Column" Then
            usrGridExGeneric.GridEX.ColumnAutoResize = False
            ' The frozen count grows by one and the current column moves to the last frozen slot.
            ' For example, going from 2 frozen columns to 3 puts the column at position 2.
            usrGridExGeneric.GridEX.FrozenColumns = usrGridExGeneric.GridEX.FrozenColumns + 1
            CurrentGridEXColumn.Position = usrGridExGeneric.GridEX.FrozenColumns - 1
            MessageBox.Show("The column is now pinned to the far left side of the list.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Else
            usrGridExGeneric.GridEX.FrozenColumns = 0
        End If
        LayoutSaveGridEx()
    End Sub

    Private Sub ColumnDuplicateDetails()
        Try

            PopupMenuColumns.HidePopup()
            System.Windows.Forms.Application.DoEvents()
            ' The shared helper duplicates the current column, and the edit dialog then runs on
            ' CurrentGridEXColumn, which saves and reloads the layout.
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnDuplicate(HostApplication, HostFramework, HostTableName, EntityName, CurrentGridEXColumn, usrGridExGeneric.GridEX)
            ColumnEditDetails()
        Catch ex As Exception
            LogError.Write(ex, "ColumnDuplicateDetails")
        End Try
    End Sub
    Private Sub ColumnAddGroupBY()

        Try

            ' Acts as a toggle for the current column: it is added to the groups if absent,
            ' otherwise removed.
            If CurrentGridEXColumn Is Nothing Then Exit Sub

            ' The grid is unbound before its group collection changes, and RefreshList runs once
            ' the grouping is settled.
            usrGridExGeneric.GridEX.DataSource = Nothing
            If usrGridExGeneric.GridEX.RootTable.Groups.IndexOf(CurrentGridEXColumn.Key) = -1 Then
                usrGridExGeneric.GridEX.RootTable.Groups.Add(CurrentGridEXColumn)
                ' DateTime columns are grouped by month rather than by each distinct value.
                If CurrentGridEXColumn.DataTypeCode = TypeCode.DateTime Then
                    CurrentGridEXColumn.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Month
                End If
                usrGridExGeneric.GridEX.GroupMode = Janus.Windows.GridEX.InheritableBoolean.True
            Else
                usrGridExGeneric.GridEX.RootTable.Groups.RemoveAt(usrGridExGeneric.GridEX.RootTable.Groups.IndexOf(CurrentGridEXColumn.Key))
                usrGridExGeneric.GridEX.GroupMode = Janus.Windows.GridEX.InheritableBoolean.True
            End If


            ' The group-by box is shown only while at least one group exists, and rows are
            ' collapsed after the refresh in that same case.
            If usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                usrGridExGeneric.GridEX.GroupByBoxVisible = False

            Else
                usrGridExGeneric.GridEX.GroupByBoxVisible = True
            End If
            RefreshList()
            If usrGridExGeneric.GridEX.RootTable.Groups.Count <> 0 Then CollpaseRows()

        Catch ex As Exception
            LogError.Write(ex, "ColumnAddGroupBY")
        End Try

    End Sub
    Private Sub ColumnEditDetails()
        Try

            PopupMenuColumns.HidePopup()
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnEdit(HostApplication, HostFramework, HostTableName, EntityName, CurrentGridEXColumn)
            ' Saving and then reloading the layout makes the grid pick up the edited column
            ' definition.
            LayoutSaveGridEx()
            LayoutLoadGridEx()

            ' A full refresh is needed only when the column has an aggregate function, so the
            ' totals are recomputed.
            Select Case Me.CurrentGridEXColumn.AggregateFunction
                Case Janus.Windows.GridEX.AggregateFunction.None

                Case Else
                    RefreshList()
            End Select

        Catch ex As Exception
            LogError.Write(ex, "ColumnEditDetails")
        End Try
    End Sub


    Private Sub ColumnsAddNew()

        PopupMenuColumns.HidePopup()
        System.Windows.Forms.Application.DoEvents()
        ' The layout is saved and the list refreshed only when SubEntityFieldAdd returns a field;
        ' otherwise nothing changes.
        If Classes.CustomSubEntity.SubEntityFieldAdd(HostFramework, Me.EntityDescriptor) IsNot Nothing Then
            LayoutSaveGridEx()
            RefreshList()
        End If
    End Sub
#End Region

End Class
