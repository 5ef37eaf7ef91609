' Provides the filtering, layout-reset and column-menu behaviour of a generic entity view built
' around the grid inside usrGridExGeneric. Filtering toggles either a filter panel or the grid's
' automatic filter row, chosen by a stored preference. It copies the active root filter condition
' back into the grid's filter row, and turns a filter condition tree into where-clause text by
' recursion. Reset actions restore toolbar and panel layouts from factory files, and column
' actions act on CurrentGridEXColumn. Each column action first closes ContextMenuColumns and pumps
' messages before it changes the grid.
Imports Janus.Windows.GridEX
Imports Act.Framework.CustomEntities
Imports Act.Framework.Finders
Imports Act.Framework.Database
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Janus.Windows.UI.CommandBars

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Variables "
#End Region

#Region " Entity Properties "

    ''' <summary>
    ''' Sets the filter mode first, because the column loop reads it back from the grid. Hidden
    ''' columns get no filter editor. Visible columns get a combo with BeginsWith matching only in
    ''' Manual mode while the filter panel is closed; otherwise they get the Determined editor.
    ''' Unless the mode is None, the stored filter values are then written into the grid and the
    ''' query panel is refreshed.
    ''' </summary>
    Private Sub UpdateFilterRowUI(ByVal FilterMode As FilterMode)

        Dim X As GridEXColumn
        Try
            With usrGridExGeneric
                .GridEX.FilterMode = FilterMode

                For Each X In .GridEX.RootTable.Columns
                    If X.Visible = False Then
                        X.FilterEditType = FilterEditType.NoEdit
                    Else
                        If .GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Manual And _
                           .uiPanelFilter.Closed = True Then

                            X.FilterEditType = FilterEditType.Combo
                            X.FilterRowComparison = ConditionOperator.BeginsWith

                        Else
                            X.FilterEditType = FilterEditType.Determined
                        End If
                    End If
                Next

                If FilterMode <> FilterMode.None Then

                    ' With no root filter condition, nothing is written back, but the query panel
                    ' is still refreshed below.
                    If .GridEX.RootTable.FilterCondition IsNot Nothing Then
                        ' Sets the grid's current row and column before the SetValue calls, which
                        ' write at that position; UpdateData then commits what they wrote.
                        .GridEX.Row = -2
                        .GridEX.Col = 0
                        ' Only Value1 is copied, from the root condition and from its first level
                        ' of sub-conditions. A Between condition therefore shows only its lower
                        ' bound here, and deeper nested conditions are not shown.
                        If .GridEX.RootTable.FilterCondition.FilterCondition.Column IsNot Nothing Then
                            .GridEX.SetValue(.GridEX.RootTable.FilterCondition.FilterCondition.Column, .GridEX.RootTable.FilterCondition.FilterCondition.Value1)
                        End If

                        For Each item As GridEXFilterCondition In .GridEX.RootTable.FilterCondition.FilterCondition.Conditions
                            .GridEX.SetValue(item.Column, item.Value1)
                        Next
                        .GridEX.UpdateData()

                    End If

                    ' Runs for both Manual and Automatic modes, after the filter row values are in
                    ' place.
                    UpdateQueryPanelUI(True)

                End If

            End With

        Catch ex As Exception
            LogError.Write(ex, "UpdateFilterRowUI")
        End Try

    End Sub
    ''' <summary>
    ''' Acts as a toggle. When the preference style is "PANEL", the stored switch string is flipped
    ''' and the filter panel is opened or closed to match. With any other style, the grid's
    ''' automatic filter row is switched on or off instead.
    ''' </summary>
    Private Sub UpdateFilterUI()
        Try
            If PreferencesEntity.GetValue("FilterModeStyle") = "PANEL" Then


                ' The stored "TRUE" marks the panel as open, so that state closes it. Any other
                ' stored value counts as closed, so the switch becomes "TRUE" and the panel opens.
                If PreferencesEntity.GetValue("FilterModeSwitch") = "TRUE" Then
                    PreferencesEntity.SetValue("FilterModeSwitch", "FALSE")
                    UiPanelManager1.FindPanel(usrGridExGeneric.uiPanelFilter.Name).Closed = True

                Else

                    PreferencesEntity.SetValue("FilterModeSwitch", "TRUE")
                    UiPanelManager1.FindPanel(usrGridExGeneric.uiPanelFilter.Name).Closed = False


                End If

            Else
                ' Only Automatic counts as on. Any other mode, including Manual, switches to
                ' Automatic.
                If usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic Then
                    usrGridExGeneric.GridEX.FilterMode = FilterMode.None
                Else
                    usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic
                    ' The pale yellow back colour and the hint text are applied only when the
                    ' filter row is turned on. They are left in place when it is turned off again.
                    usrGridExGeneric.GridEX.FilterRowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)
                    usrGridExGeneric.GridEX.BuiltInTexts(GridEXBuiltInText.FilterRowInfoText) = "Enter lookup text on this line, then hit the 'Enter' key"
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "UsrTasksGridEx:UpdateFilterUI")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the FilterApplied handler below, this one swallows any exception without logging it.
    ''' </summary>
    Private Sub GridEXSubEntity_FilterConditionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            UpdateNavigationBar()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the navigation bar on every applied filter. The where-clause text is built only
    ''' while the chart panel is open.
    ''' </summary>
    Private Sub GridEXSubEntity_FilterApplied(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            UpdateNavigationBar()
            If uiPanelChart.Closed = False Then
                Dim FilterString As String = GetFilterCondition(usrGridExGeneric.GridEX.RootTable.FilterCondition)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEXSubEntity_FilterApplied")
        End Try
    End Sub

    ''' <summary>
    ''' A filter value as a date in invariant month/day/year form, whatever the culture.
    ''' </summary>
    Private Shared Function FilterDate(ByVal Value As Object) As String
        ' DateTime.Parse reads the text in the current culture. A value it cannot parse, or a
        ' missing value, throws; GetFilterCondition catches that and returns an empty string for
        ' the whole tree.
        Return DateTime.Parse(Value.ToString()).ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Builds where-clause text from a condition node. It writes the node's own column and
    ''' comparison first, then adds each sub-condition by calling itself again, joined by that
    ''' sub-condition's logical operator. Any exception is logged and gives an empty string.
    ''' </summary>
    Private Function GetFilterCondition(ByVal FilterCondition As Janus.Data.IJanusCondition) As String
        Try
            Dim WhereClause As String = ""
            Dim SubWhereClause As String = ""
            If FilterCondition IsNot Nothing Then
                If FilterCondition.Field IsNot Nothing Then
                    Dim Value1 As String = ""
                    Dim Value2 As String = ""
                    ' Both values become strings here; a missing value becomes an empty string.
                    If FilterCondition.Value1 IsNot Nothing Then Value1 = FilterCondition.Value1.ToString()
                    If FilterCondition.Value2 IsNot Nothing Then Value2 = FilterCondition.Value2.ToString()
                    ' An empty Value1 returns at once, except for null tests, so this node's
                    ' sub-conditions are dropped as well, not just its own comparison.
                    If Value1 = String.Empty AndAlso _
                       FilterCondition.ConditionOperator <> Janus.Data.ConditionOperator.IsNull AndAlso _
                       FilterCondition.ConditionOperator <> Janus.Data.ConditionOperator.NotIsNull Then
                        Return String.Empty
                    End If
                    ' The converted column reference is kept on its own because Between,
                    ' NotBetween, convert(...) and isnull(...) clauses name the column a second
                    ' time.
                    Dim ColumnSelect As String = ConvertDataMemberForOLEDB2(FilterCondition.Field.DataMember, FieldDataType.Character, False)

                    ' Most branches append an operator to this column prefix. The Decimal
                    ' like-branches and the non-Decimal IsNull/NotIsNull branches assign instead,
                    ' replacing the prefix with a complete expression.
                    WhereClause &= ColumnSelect
                    If FilterCondition.Field.DataTypeCode = System.TypeCode.DateTime Then

                        ' For dates, BeginsWith, EndsWith and Contains become plain equality on
                        ' the date, and NotContains becomes inequality. Dates are written as #...#
                        ' in invariant month/day/year format.
                        If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith OrElse _
                            FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith OrElse _
                            FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains OrElse _
                            FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal Then

                            ' For example, a date column col with Contains and a value parsed as a
                            ' date in March gives "col= #03/dd/yyyy#" with that day and year
                            ' filled in.
                            WhereClause &= "= #" & FilterDate(FilterCondition.Value1) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains OrElse _
                           FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then

                            WhereClause &= "<> #" & FilterDate(FilterCondition.Value1) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then

                            WhereClause &= "> #" & FilterDate(FilterCondition.Value1) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then

                            WhereClause &= ">= #" & FilterDate(FilterCondition.Value1) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then

                            WhereClause &= "< #" & FilterDate(FilterCondition.Value1) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then

                            WhereClause &= "<= #" & FilterDate(FilterCondition.Value1) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then

                            ' Both ends are inclusive: "col>= #a# AND col<= #b#". Value2 must also
                            ' parse as a date.
                            WhereClause &= ">= #" & FilterDate(FilterCondition.Value1) & "# AND " &
                                    ColumnSelect & "<= #" & FilterDate(FilterCondition.Value2) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then

                            ' Gives "col< #a# OR  col > #b#". The two comparisons have no
                            ' parentheses of their own unless this node has sub-conditions and is
                            ' wrapped by its parent.
                            WhereClause &= "< #" & FilterDate(FilterCondition.Value1) & "# OR  " &
                                    ColumnSelect & " > #" & FilterDate(FilterCondition.Value2) & "#"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Then

                            ' IsNull and NotIsNull ignore the value, which is why the empty-value
                            ' check above lets them through.
                            WhereClause &= " Is Null "

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Then

                            WhereClause &= " Is not Null "

                        End If

                    Else
                        ' Text, number and Boolean fields. Every value has its single quotes
                        ' doubled, so ab'c becomes 'ab''c'. For Boolean fields, the pattern
                        ' operators fall back to equality, and NotContains falls back to
                        ' inequality.
                        If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    WhereClause &= " = '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    ' Decimal columns are converted to text so that like can match
                                    ' digits. For example, BeginsWith 12 gives " convert(col,
                                    ' 'System.String') like '12%'".
                                    WhereClause = " convert(" & ColumnSelect & ", 'System.String') like '" & Value1.Replace("'", "''") & "%'"
                                Case Else
                                    WhereClause &= " like '" & Value1.Replace("'", "''") & "%'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    WhereClause &= " = '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    WhereClause = " convert(" & ColumnSelect & ", 'System.String') like '%" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    WhereClause &= " like '%" & Value1.Replace("'", "''") & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    WhereClause &= " = '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    WhereClause = " convert(" & ColumnSelect & ", 'System.String') like '%" & Value1.Replace("'", "''") & "%'"
                                Case Else
                                    WhereClause &= " like '%" & Value1.Replace("'", "''") & "%'"
                            End Select


                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    WhereClause &= " <> '" & Value1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    WhereClause = " convert(" & ColumnSelect & ", 'System.String') not like '%" & Value1.Replace("'", "''") & "%'"
                                Case Else
                                    WhereClause &= " not like '%" & Value1.Replace("'", "''") & "%'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Equal Then
                            ' Equal and NotEqual are not special-cased by type. Every type is
                            ' compared against quoted text.
                            WhereClause &= "='" & Value1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then
                            WhereClause &= "<> '" & Value1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then
                            ' Only GreaterThan sends Boolean fields to equality. The >=, < and <=
                            ' branches below compare every non-date type as quoted text.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    WhereClause &= " = '" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    WhereClause &= " > '" & Value1.Replace("'", "''") & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then
                            WhereClause &= " >= '" & Value1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then
                            WhereClause &= " < '" & Value1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then
                            WhereClause &= " <= '" & Value1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Then
                            ' On Decimal columns, IsNull becomes "<= '0'", so zero and negative
                            ' values also match. Other types use isnull(col,'')='' so that null
                            ' and empty text both match.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    WhereClause &= " <= '0'"
                                Case Else
                                    WhereClause = " isnull(" & ColumnSelect & ",'')=''"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Then
                            ' The reverse of IsNull: Decimal becomes "> '0'", and other types must
                            ' be neither null nor empty text.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    WhereClause &= " > '0'"
                                Case Else
                                    WhereClause = " isnull(" & ColumnSelect & ",'')<>''"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then
                            ' The range is inclusive. If Value2 was missing, the upper bound is
                            ' compared with ''.
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    WhereClause &= " = '" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    WhereClause &= " >= '" & Value1.Replace("'", "''") & "' AND  " _
                                     & ColumnSelect & " <= '" & Value2.Replace("'", "''") & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    WhereClause &= " = '" & Value1.Replace("'", "''") & "'"
                                Case Else
                                    WhereClause &= " < '" & Value1.Replace("'", "''") & "' OR  " _
                                                     & ColumnSelect & " > '" & Value2.Replace("'", "''") & "'"
                            End Select

                        End If
                    End If

                End If
                ' Sub-conditions are added in collection order after this node's own comparison.
                ' When this node has no field of its own, the text starts with the first
                ' sub-condition's operator, for example " AND col like 'a%'".
                If FilterCondition.Conditions.Count > 0 Then
                    For Each subCondition As Janus.Data.IJanusCondition In FilterCondition.Conditions
                        If subCondition.LogicalOperator = Janus.Data.LogicalOperator.None Then
                            ' A missing logical operator is written back into the condition object
                            ' as And, so the caller's condition tree is changed.
                            subCondition.LogicalOperator = Janus.Data.LogicalOperator.And
                        End If

                        ' Parentheses are added only around a sub-condition that has children of
                        ' its own. For example, it gives " AND (col like 'a%' OR col2='b')".
                        If subCondition.Conditions.Count > 0 Then
                            SubWhereClause = "("
                        Else
                            SubWhereClause = ""
                        End If

                        SubWhereClause &= GetFilterCondition(subCondition)

                        If subCondition.Conditions.Count > 0 Then
                            SubWhereClause &= ")"
                        End If
                        ' A sub-condition that produced no text, such as one with an empty value,
                        ' is skipped together with its operator.
                        If SubWhereClause <> "" Then
                            WhereClause &= " " & subCondition.LogicalOperator.ToString().ToUpper() & " "
                            WhereClause &= SubWhereClause
                        End If
                    Next
                End If
            End If
            Return WhereClause
        Catch ex As Exception
            LogError.Write(ex, "GetFilterCondition")
        End Try
        ' Reached only when an exception was caught above.
        Return String.Empty
    End Function
#End Region

    Friend Sub ResetToolbarandPanels()
        Try
            ' The default button is No, so pressing Enter cancels the reset. Toolbars are reset
            ' before panels. Each reset method logs its own errors, so the confirmation message
            ' appears even if a reset failed.
            If MessageBox.Show("Reset all panels and toolbars to their default positions?", "Gallanex.UI.Impact.v4",
                   MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ResetToolbars()
                ResetPanels()
                MessageBox.Show("The panels and toolbars have been reset to the default positions.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            LogError.Write(ex, "ResetToolbarandPanels")
        End Try
    End Sub

    Friend Sub ResetToolbars()

        Try
            ' Only Administrator or Manager roles reload the factory toolbar layout. For other
            ' users no layout is loaded, but the Toolbar.Visible preference below is still set.
            If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord()).Role.Equals(HostFramework.Roles.Role_Administrator) Or
               HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord()).Role.Equals(HostFramework.Roles.Role_Manager) Then

                If System.IO.File.Exists(ToolbarFactoryFileName) Then
                    ' The last argument is True when a host application is present. The factory
                    ' layout is then saved as the user's toolbar file, so the reset stays after a
                    ' restart.
                    ToolbarFunctions.ToolbarLoadLayout(ToolbarFactoryFileName, String.Empty,
                         UiCommandManager1, IIf(HostApplication Is Nothing, False, True))
                    ' Runs only after a successful load. When the factory file is missing, the
                    ' user file is left as it is.
                    ToolbarFunctions.ToolbarSaveLayout(ToolbarFileName, UiCommandManager1)
                Else
                    MessageBox.Show("File is missing: " & ToolbarFactoryFileName, "Gallanex.UI.Impact.v4", MessageBoxButtons.OK)
                End If

            End If
            PreferencesEntity.SetValue("Toolbar.Visible", "TRUE")
        Catch ex As Exception
            LogError.Write(ex, "ResetToolbars")
        End Try

    End Sub

    Friend Sub ResetPanels()
        Try
            ' The reset depends on the view mode, and any mode other than the two listed does
            ' nothing. GridEX mode restores panel states, closes the filter panel and shows the
            ' toolbar without reading any file. PivotGRID mode copies the factory panel layout
            ' into the user layout file.
            Select Case EntityViewMode
                Case GallanexEnumorators.EntityViewMode.GridEX
                    PanelStates(True, UiPanelManager1)
                    usrGridExGeneric.uiPanelFilter.Closed = True
                    uiToolbarV4.Visible = True

                Case GallanexEnumorators.EntityViewMode.PivotGRID
                    If System.IO.File.Exists(Preferences.PanelLayoutsFactoryFileName(EntityName)) Then
                        PanelFunctions.PanelLoadLayouts(Preferences.PanelLayoutsFactoryFileName(EntityName), UiPanelManager1)
                        PanelFunctions.PanelSaveLayouts(Preferences.PanelLayoutsFileName(EntityName), UiPanelManager1)
                    Else
                        MessageBox.Show("File is missing: " & Preferences.PanelLayoutsFactoryFileName(EntityName), "Gallanex.UI.Impact.v4", MessageBoxButtons.OK)
                    End If
                    ' Panel states are applied even when the factory file was missing.
                    PanelStates(False, UiPanelManager1)

            End Select
        Catch ex As Exception
            LogError.Write(ex, "ResetPanels")
        End Try
    End Sub

#Region "   Column     "
    ''' <summary>
    ''' The context menu is closed and messages are pumped first, so the menu disappears before the
    ''' grid re-sorts. Clearing the sort keys leaves CurrentGridEXColumn as the only sort column.
    ''' </summary>
    Private Sub SortDescending()
        ContextMenuColumns.Close()
        Application.DoEvents()

        usrGridExGeneric.GridEX.RootTable.SortKeys.Clear()
        Dim oSortItem As GridEXSortKey = New GridEXSortKey
        Dim sortcol As GridEXColumn = CurrentGridEXColumn
        oSortItem.Column = sortcol
        oSortItem.SortOrder = Janus.Windows.GridEX.SortOrder.Descending
        usrGridExGeneric.GridEX.RootTable.SortKeys.Add(oSortItem)

    End Sub

    ''' <summary>
    ''' Same as SortDescending but ascending. Any earlier multi-column sort is also replaced.
    ''' </summary>
    Private Sub SortAscending()
        ContextMenuColumns.Close()
        Application.DoEvents()

        usrGridExGeneric.GridEX.RootTable.SortKeys.Clear()
        Dim oSortItem As GridEXSortKey = New GridEXSortKey
        Dim sortcol As GridEXColumn = CurrentGridEXColumn
        oSortItem.Column = sortcol
        oSortItem.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
        usrGridExGeneric.GridEX.RootTable.SortKeys.Add(oSortItem)

    End Sub

    ''' <summary>
    ''' Auto-resize is turned off first, so the widths from AutoSizeColumns are kept rather than
    ''' stretched to fill the grid's width.
    ''' </summary>
    Private Sub ColumnsBestFit()
        ContextMenuColumns.Close()
        Application.DoEvents()
        usrGridExGeneric.GridEX.ColumnAutoResize = False
        usrGridExGeneric.GridEX.AutoSizeColumns()

    End Sub
    ''' <summary>
    ''' Same as ColumnsBestFit, but with a wait cursor that is put back afterwards. There is no Try,
    ''' so an exception leaves the wait cursor showing.
    ''' </summary>
    Private Sub ColumnsBestFitAll()
        ContextMenuColumns.Close()
        Dim previousCursor As Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        usrGridExGeneric.GridEX.ColumnAutoResize = False
        usrGridExGeneric.GridEX.AutoSizeColumns()
        System.Windows.Forms.Cursor.Current = previousCursor
    End Sub
    ''' <summary>
    ''' Toggles auto-resize. When it is turned off, each visible column is widened by 5 from its
    ''' current width.
    ''' </summary>
    Private Sub ColumnsAutoFit()
        ContextMenuColumns.Close()
        Application.DoEvents()
        usrGridExGeneric.GridEX.ColumnAutoResize = Not usrGridExGeneric.GridEX.ColumnAutoResize
        If usrGridExGeneric.GridEX.ColumnAutoResize = False Then
            For Each column As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                If column.Visible = True Then column.Width += 5
            Next
        End If

    End Sub
    ''' <summary>
    ''' The menu text must be exactly "Freeze Column"; any other text unfreezes every column.
    ''' Freezing adds one frozen column and moves the current column into the last frozen slot. For
    ''' example, with 2 frozen columns the count becomes 3 and the column moves to position 2.
    ''' </summary>
    Private Sub ColumnsPinned(ByVal sText As String)
        ContextMenuColumns.Close()
        Application.DoEvents()
        If sText = "Freeze Column" Then
            usrGridExGeneric.GridEX.ColumnAutoResize = False
            usrGridExGeneric.GridEX.FrozenColumns += 1
            CurrentGridEXColumn.Position = usrGridExGeneric.GridEX.FrozenColumns - 1
            MessageBox.Show("The column is now pinned to the far left side of the list.",
        "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            usrGridExGeneric.GridEX.FrozenColumns = 0

        End If
    End Sub


    ''' <summary>
    ''' The list is refreshed after duplication without saving the layout first, unlike
    ''' ColumnEditDetails.
    ''' </summary>
    Private Sub ColumnDuplicateDetails()
        ContextMenuColumns.Close()
        Application.DoEvents()
        GridExFunctions.GridExColumnDuplicate(HostApplication, HostFramework, HostTableName, EntityName,
           CurrentGridEXColumn, usrGridExGeneric.GridEX)
        RefreshList()
    End Sub
    Private Sub ColumnEditDetails()
        ContextMenuColumns.Close()
        Application.DoEvents()
        ' The layout is saved after the edit and before the list is rebuilt.
        GridExFunctions.GridExColumnEdit(HostApplication, HostFramework, HostTableName, EntityName, CurrentGridEXColumn)
        LayoutSaveGridEx()
        RefreshList()
    End Sub

    Private Sub ColumnsAddNew()
        ContextMenuColumns.Close()
        Application.DoEvents()
        ' When Nothing is returned, the layout is not saved and the list is not refreshed.
        Dim newSubEntityField As CustomEntityDescriptor = CustomSubEntity.SubEntityFieldAdd(HostFramework, EntityDescriptor)
        If newSubEntityField IsNot Nothing Then
            LayoutSaveGridEx()
            RefreshList()
        End If
    End Sub

#End Region


    Private Sub OpenSort()

        ' Host application handlers are removed while the modal sort dialog is open. They are
        ' added back whatever the dialog returns, but the list is refreshed only on OK.
        RemoveHostAppplicationHandlers()
        Dim newfrmsort As frmSort
        newfrmsort = New frmSort(ACTTableName.Contact, True, "Prefix", EntityName)
        If newfrmsort.ShowDialog(usrGridExGeneric.GridEX, Me.ParentForm) = DialogResult.OK Then
            AddHostAppplicationHandlers()
            RefreshList()
        Else
            AddHostAppplicationHandlers()
        End If
        ' The dialog is disposed after either result, once the handlers are back in place.
        newfrmsort.Dispose()

    End Sub

End Class
