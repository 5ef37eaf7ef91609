' Builds and keeps in sync three filter panels on the generic view: an available-users grid and
' two picklist grids (Custom1 and Custom2), whose check boxes decide what RefreshList shows.
' Settings live in Preferences under keys prefixed with EntityName; the active picklist and its
' field name are stored first, and the field name then keys where that picklist's checked values
' are kept. Each picklist selection is saved as "<<ALL>>", "<<NONE>>" or a run of ":value:"
' tokens, and the BindPanel methods read it back to re-check rows. The bind methods also save the
' grid's current and first row before rebinding and restore them afterwards when they are still in
' range.
Imports DevExpress.XtraBars
Imports Act.Framework
Imports Janus.Windows.GridEX

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx

Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

#End Region

#Region "Users Custom"


    ''' <summary>
    ''' Rebuilds AryUsers from the loaded rules table and rebinds GridEX_AvailUsers; every error is
    ''' logged rather than raised, so a failed bind leaves the grid as it was.
    ''' </summary>
    Private Sub BindAvailUsers(ByVal TypesFilename As String)
        Try


            ' Saved before rebinding so the user's place in the grid can be restored once the new
            ' rows are bound.
            Dim CurrentUsersCURRENTROW As Integer = Me.GridEX_AvailUsers.Row
            Dim CurrentUsersFirstROW As Integer = Me.GridEX_AvailUsers.FirstRow

            Dim strDashboard As String = String.Empty
            If Not ParentForm Is Nothing Then
                ' Case-insensitive match on the parent form's name; when the control sits on a
                ' dashboard, ".Dashboard" is added to the entity name so dashboard hosts read a
                ' separate users file.
                If ParentForm.Name.ToUpper() = "DashboardView".ToUpper Or ParentForm.Name.ToUpper() = "DASHBOARDDESIGNERFORM" Then
                    strDashboard = ".Dashboard"
                End If
            End If
            ' Must run before the loop, since it fills dsAvailableUsers; if loading fails, the
            ' previous data set is used, and if there is none the loop throws into the outer
            ' Catch.
            LoadXMLFile_TaskAvailUsers(Preferences.AvailUsersFileName(Me.EntityName & strDashboard, EntityTabMode))

            AryUsers = New ArrayList()
            For Each dr As DataRow In dsAvailableUsers.Tables("Rules").Rows
                ' The preference must equal "TRUE" exactly; any other value, including an empty
                ' one, takes the branch that adds every user.
                If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                    ' Each row has its own Try, so a bad key (for example text that is not a Guid)
                    ' or a failed lookup is logged and only that row is skipped.
                    Try
                        ' Users unknown to HostFramework are dropped, as well as users whose
                        ' status is not Active.
                        If Not HostFramework.Users.GetUser(New Guid(dr("Key").ToString)) Is Nothing Then
                            If HostFramework.Users.GetUser(New Guid(dr("Key").ToString)).Status = Users.Status.Active Then
                                AryUsers.Add(GridExFunctions.GridExBase(GridEX_AvailUsers, dr, 0, "Column2", New Guid(dr("Key").ToString())))
                            End If
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "BindAvailUsers:OnlyActiveUsers=TRUE")
                    End Try
                Else
                    Try
                        AryUsers.Add(GridExFunctions.GridExBase(GridEX_AvailUsers, dr, 0, "Column2", New Guid(dr("Key").ToString())))
                    Catch ex As Exception
                        LogError.Write(ex, "BindAvailUsers:OnlyActiveUsers=FALSE")
                    End Try

                End If

            Next

            ' Sorts the whole list, index 0 to Count - 1, by the "Key" property before binding.
            Arrays.SortObjectCol(AryUsers, 0, AryUsers.Count - 1, "Key")
            GridEX_AvailUsers.SetDataBinding(AryUsers, "")

            For Each grdRow As GridEXRow In GridEX_AvailUsers.GetRows
                ' Each bound item is read back as a myGridEXFormatCondition, and its Enabled flag
                ' sets the row's check box.
                grdRow.IsChecked = CType(grdRow.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
            Next

            'REM Try set currect position to what it was 
            If GridEX_AvailUsers.RowCount > CurrentUsersCURRENTROW And CurrentUsersCURRENTROW > -1 And GridEX_AvailUsers.RowCount > 0 Then
                ' Restores the old position only when the old row index is still within the new
                ' row count. Example: if row 7 was current and only 5 rows remain, 5 > 7 fails and
                ' the grid goes to row 0.
                GridEX_AvailUsers.FirstRow = CurrentUsersFirstROW
                GridEX_AvailUsers.Row = CurrentUsersCURRENTROW
            Else
                ' With no rows there is nothing to select, so the position is left alone.
                If GridEX_AvailUsers.RowCount <> 0 Then
                    GridEX_AvailUsers.FirstRow = 0
                    GridEX_AvailUsers.Row = 0
                    GridEX_AvailUsers.EnsureVisible(0)
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "BindAvailUsers")
        End Try
    End Sub
    ''' <summary>
    ''' Fills dsAvailableUsers from the named XML source for the current EntityTabMode; on failure
    ''' the error is logged and the field keeps its earlier value.
    ''' </summary>
    Private Sub LoadXMLFile_TaskAvailUsers(ByVal TableName As String)
        Try

            dsAvailableUsers = Gallanex.Common.Classes.Activities.LoadCalendarAvailUsersFromXML(Me.HostFramework, TableName, Me.EntityTabMode)

        Catch ex As Exception
            LogError.Write(ex, "LoadXMLFile_TaskAvailUsers")
        End Try
    End Sub
#End Region

#Region "Picklist Custom 1"

    Private Sub GridEX_Custom1_LoadingRow(sender As Object, e As RowLoadEventArgs) Handles GridEX_Custom1.LoadingRow
    End Sub

    ''' <summary>
    ''' Stores the chosen picklist and its display text, then rebinds the panel before RefreshList
    ''' so the grid and the filter both use the new picklist.
    ''' </summary>
    Private Sub cboFilterPickLists1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' "/" is replaced with "_" in the stored picklist value; GetPickListArray later
            ' receives this stored form.
            Preferences.SetValue(Me.EntityName & ".Filter.CurrentCustom1Picklist", CType(cboFilterPickLists1.SelectedItem, Objects.ObjectNamed).Value.ToString.Replace("/", "_"))
            ' The field name becomes part of the ".Filter1.<FieldName>.Selected" key, so each
            ' picklist keeps its own checked set.
            Preferences.SetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName", CType(cboFilterPickLists1.SelectedItem, Objects.ObjectNamed).Text.ToString)

            BindPanelCustom1()
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "cboFilterPickLists1_SelectedIndexChanged")
        End Try

    End Sub

    ''' <summary>
    ''' True whenever a Custom1 picklist name is stored, whatever its rows or checks; false if none
    ''' is stored or reading fails.
    ''' </summary>
    Private Function GridEX_Custom1SelectedIsActive() As Boolean
        Try
            If Preferences.GetValue(EntityName & ".Filter.CurrentCustom1Picklist") = String.Empty Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Custom1SelectedIsActive")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns the number of checked rows, -1 when the grid has no rows, and 0 if an error occurs.
    ''' It also tints the grid light yellow when only some rows are checked. Example: 3 of 5 checked
    ''' gives yellow and 3; no rows gives 0 = 0, the normal colour, and -1.
    ''' </summary>
    Private Function GridEX_Custom1SelectedCount() As Integer
        Try
            Dim Count As Integer = GridEX_Custom1.GetCheckedRows.Length
            If Not Count = GridEX_Custom1.RowCount Then
                GridEX_Custom1.RowFormatStyle.BackColor = Color.FromArgb(255, 255, 192) 'light yellow
                GridEX_Custom1.BackColor = Color.FromArgb(255, 255, 192)  'light yellow
            Else
                ' A full selection restores the theme colour when theming is on, otherwise white.
                If ThemeStatus = True Then
                    GridEX_Custom1.RowFormatStyle.BackColor = ThemeBackgroundColor
                    GridEX_Custom1.BackColor = ThemeBackgroundColor
                Else
                    GridEX_Custom1.RowFormatStyle.BackColor = Color.White
                    GridEX_Custom1.BackColor = Color.White
                End If


            End If
            If GridEX_Custom1.RowCount = 0 Then Count = -1

            Return Count

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Custom1SelectedCount")
        End Try
        Return 0
    End Function

    Private Sub GridEX_Custom1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Custom1.MouseDown
        ' Only right-clicks on rows or empty grid area open the menu; the header and group-by box
        ' keep their own behaviour.
        If e.Button = MouseButtons.Right Then
            Select Case GridEX_Custom1.HitTest(e.X, e.Y)
                Case GridArea.TableHeader, GridArea.GroupByBox
                    Return
                Case Else
                    Me.bbSelectAll.Enabled = True
                    Me.bbSelectNone.Enabled = True
                    ' The Select All, Select None and Refresh items are shared by both picklist
                    ' panels; the Tag string names the grid that opened the popup.
                    Me.bbSelectAll.Tag = "GridEX_Custom1"
                    Me.bbSelectNone.Tag = "GridEX_Custom1"

                    Me.bbRefreshPanels.Enabled = True
                    Me.bbRefreshPanels.Tag = "GridEX_Custom1"
                    PopupMenuPanelCustom1.ShowPopup(Control.MousePosition)
            End Select
        End If
    End Sub

    Private Sub CustomField1Command_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            ' In VB, comparing a string with Nothing also matches an empty string, so an empty tag
            ' leaves the stored picklist unchanged, but the panel is still rebound and the list
            ' refreshed.
            If e.Command.TagString <> Nothing Then
                Preferences.SetValue(Me.EntityName & ".Filter.CurrentCustom1Picklist", e.Command.TagString.Replace("/", "_"))
                Preferences.SetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName", e.Command.Text)
            End If
            BindPanelCustom1()
            RefreshList()

        Catch ex As Exception
            LogError.Write(ex, "CustomFieldCommand_Click")
        End Try
    End Sub

    Private Sub GridEX_Custom1_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Custom1.DoubleClick
        Try
            ' Toggles the selector value in column 0 of the current row.
            If GridEX_Custom1.GetValue(0) = True Then
                GridEX_Custom1.SetValue(0, False)
            Else
                GridEX_Custom1.SetValue(0, True)
            End If
            ' Calls the change handler directly with Nothing arguments so the new check state is
            ' saved and the list refreshed; this handler never reads its arguments.
            GridEX_Custom1_CellValueChanged(Nothing, Nothing)
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Custom1_dblClick")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the checked set of the Custom1 grid under the current field name, then refreshes the
    ''' list or defers the refresh.
    ''' </summary>
    Private Sub GridEX_Custom1_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Custom1.CellValueChanged

        Try
            If GridEX_Custom1.GetCheckedRows.Length = 0 Then
                ' "<<NONE>>" and "<<ALL>>" are markers that BindPanelCustom1 turns back into
                ' UnCheckAllRecords and CheckAllRecords.
                Preferences.SetValue(EntityName & ".Filter1." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected", "<<NONE>>")

            ElseIf GridEX_Custom1.GetCheckedRows.Length = Me.GridEX_Custom1.RowCount Then
                Preferences.SetValue(EntityName & ".Filter1." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected", "<<ALL>>")

            Else
                Dim Temp As String = String.Empty
                For Each grdrow As GridEXRow In GridEX_Custom1.GetCheckedRows()
                    Dim PickItem As PickLists.PickListItem = grdrow.DataRow
                    ' Each value is wrapped in colons on both sides. Example: checked values A and
                    ' B give ":A::B:", and a later Contains(":A:") finds A without matching a
                    ' value such as "AB".
                    Temp = Temp & ":" & PickItem.Value.ToString() & ":"
                Next
                Preferences.SetValue(EntityName & ".Filter1." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected", Temp)
            End If


            ' Refreshes only when neither Ctrl alone nor Shift alone is held. With either one
            ' held, the refresh is marked as pending so several rows can be toggled first.
            ' Ctrl+Shift together equals neither value, so it refreshes at once.
            If Not Control.ModifierKeys = Keys.Control And Not Control.ModifierKeys = Keys.Shift Then
                RefreshList()
            Else
                NeedToRefreshAfterSelectingMultiples = True

            End If


        Catch ex As Exception
            LogError.Write(ex, "GridEX_Custom1_CellValueChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Binds the Custom1 grid to the stored picklist, re-applies the saved checks and icons, sets
    ''' the panel caption and restores the previous row position.
    ''' </summary>
    Private Sub BindPanelCustom1()
        Try

            Dim CurrentUsersRow As Integer = Me.GridEX_Custom1.Row
            Dim CurrentUsersFirstROW As Integer = Me.GridEX_Custom1.FirstRow

            GridEX_Custom1.SetDataBinding(GetPickListArray(Preferences.GetValue(EntityName & ".Filter.CurrentCustom1Picklist")), "items")

            ' The selection key uses the current field name, so it must be read after the
            ' field-name preference has been stored by the combo or command handler.
            Dim sCheckedItems1 As String = Preferences.GetValue(EntityName & ".Filter1." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected")
            Select Case sCheckedItems1
                ' An empty stored value counts as "<<ALL>>", so a picklist with no saved selection
                ' starts with every row checked.
                Case "<<ALL>>", ""
                    GridEX_Custom1.CheckAllRecords()
                Case "<<NONE>>"
                    GridEX_Custom1.UnCheckAllRecords()
                Case Else
                    For Each grdrow As GridEXRow In GridEX_Custom1.GetRows()
                        ' Matches each row by its ":value:" token, using the format written by
                        ' GridEX_Custom1_CellValueChanged.
                        grdrow.IsChecked = sCheckedItems1.Contains(":" & CType(grdrow.DataRow, PickLists.PickListItem).Value.ToString() & ":")
                    Next

            End Select
            ' When HideIconsGDIError is set, no check images are drawn at all.
            If HideIconsGDIError = True Then
                'do nothing
            Else
                For Each GrdRow As GridEXRow In GridEX_Custom1.GetRows
                    GrdRow.Cells(0).CellDisplayType = ColumnType.Image
                    ' The image follows the check state applied just above, so this loop must run
                    ' after the Select Case.
                    GrdRow.Cells(0).Image = IIf(GrdRow.IsChecked, ImageListTrueFalsePrefs.Images("true"), ImageListTrueFalsePrefs.Images("false"))
                Next
            End If

            Dim strCustom1 As String = Preferences.GetValue(EntityName & ".Filter.CurrentCustom1FieldName")
            ' Falls back to the caption "<picklist>" when no field name has been stored.
            If strCustom1 = String.Empty Then strCustom1 = "<picklist>"
            Me.uiPanelCustom1.Text = strCustom1

            'REM Try set currect position to what it was 
            If GridEX_Custom1.RowCount > CurrentUsersRow And CurrentUsersRow > -1 And GridEX_Custom1.RowCount > 0 Then
                Me.GridEX_Custom1.FirstRow = CurrentUsersFirstROW
                Me.GridEX_Custom1.Row = CurrentUsersRow
            Else
                If GridEX_Custom1.RowCount <> 0 Then
                    GridEX_Custom1.FirstRow = 0
                    GridEX_Custom1.Row = 0
                    GridEX_Custom1.EnsureVisible(0)
                End If
            End If
            ' For this picklist the sort keys are cleared, so the grid shows the items in the
            ' order they were bound instead of a sorted order.
            If Preferences.GetValue(EntityName & ".Filter.CurrentCustom1Picklist") = "OPPORTUNITY STAGE" Then
                Me.GridEX_Custom1.RootTable.SortKeys.Clear()
            End If

        Catch ex As Exception
            LogError.Write(ex, "BindPanelCustom1")
        End Try

    End Sub

#End Region

#Region "Picklist Custom 2"

    ''' <summary>
    ''' Draws the true or false image in column 0 of each record row from that cell's Boolean value
    ''' as rows load. Nothing is drawn when icons are turned off or a row has no data item, and
    ''' errors here are ignored without logging.
    ''' </summary>
    Private Sub GridEX_GridEX_Custom2_LoadingRow(sender As Object, e As RowLoadEventArgs) Handles GridEX_Custom2.LoadingRow
        Try
            If HideIconsGDIError = True Then
                Exit Sub
            End If

            If e.Row.RowType = RowType.Record Then
                If e.Row.DataRow Is Nothing Then Exit Sub
                e.Row.Cells(0).CellDisplayType = ColumnType.Image
                e.Row.Cells(0).Image = CType(IIf(CType(e.Row.Cells(0).Value, Boolean), ImageListTrueFalsePrefs.Images("true"), ImageListTrueFalsePrefs.Images("false")), System.Drawing.Image)

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same as the Custom1 combo handler, but stores the Custom2 picklist and field name and
    ''' rebinds the second panel.
    ''' </summary>
    Private Sub cboFilterPickLists2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Preferences.SetValue(Me.EntityName & ".Filter.CurrentCustom2Picklist", CType(cboFilterPickLists2.SelectedItem, Objects.ObjectNamed).Value.ToString.Replace("/", "_"))
            Preferences.SetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName", CType(cboFilterPickLists2.SelectedItem, Objects.ObjectNamed).Text.ToString)

            BindPanelCustom2()
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "cboFilterPickLists2_SelectedIndexChanged")
        End Try

    End Sub

    ''' <summary>
    ''' True whenever a Custom2 picklist name is stored; false if none is stored or reading fails.
    ''' </summary>
    Private Function GridEX_Custom2SelectedIsActive() As Boolean
        Try
            If Preferences.GetValue(EntityName & ".Filter.CurrentCustom2Picklist") = String.Empty Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Custom2SelectedIsActive")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Same contract as GridEX_Custom1SelectedCount, for the second grid: the checked count, -1
    ''' when there are no rows, 0 on error, and a yellow tint for a partial selection.
    ''' </summary>
    Private Function GridEX_Custom2SelectedCount() As Integer
        Try
            Dim Count As Integer = GridEX_Custom2.GetCheckedRows.Length
            If Not Count = GridEX_Custom2.RowCount Then
                GridEX_Custom2.RowFormatStyle.BackColor = Color.FromArgb(255, 255, 192) 'light yellow
                GridEX_Custom2.BackColor = Color.FromArgb(255, 255, 192)  'light yellow
            Else
                If ThemeStatus = True Then
                    GridEX_Custom2.RowFormatStyle.BackColor = ThemeBackgroundColor
                    GridEX_Custom2.BackColor = ThemeBackgroundColor
                Else
                    GridEX_Custom2.RowFormatStyle.BackColor = Color.White
                    GridEX_Custom2.BackColor = Color.White
                End If

            End If
            If GridEX_Custom2.RowCount = 0 Then Count = -1
            Return Count

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Custom2SelectedCount")
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Tags the shared Select All, Select None and Refresh items with "GridEX_Custom2" before
    ''' showing this panel's popup.
    ''' </summary>
    Private Sub GridEX_Custom2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Custom2.MouseDown
        If e.Button = MouseButtons.Right Then
            Select Case GridEX_Custom2.HitTest(e.X, e.Y)
                Case GridArea.TableHeader, GridArea.GroupByBox
                    Return
                Case Else
                    Me.bbSelectAll.Enabled = True
                    Me.bbSelectNone.Enabled = True
                    Me.bbSelectAll.Tag = "GridEX_Custom2"
                    Me.bbSelectNone.Tag = "GridEX_Custom2"
                    Me.bbRefreshPanels.Enabled = True
                    Me.bbRefreshPanels.Tag = "GridEX_Custom2"
                    PopupMenuPanelCustom2.ShowPopup(Control.MousePosition)
            End Select
        End If
    End Sub

    Private Sub CustomField2Command_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            ' An empty or missing tag keeps the stored Custom2 picklist but still rebinds and
            ' refreshes.
            If e.Command.TagString <> Nothing Then
                Preferences.SetValue(Me.EntityName & ".Filter.CurrentCustom2Picklist", e.Command.TagString.Replace("/", "_"))
                Preferences.SetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName", e.Command.Text)
            End If
            BindPanelCustom2()
            RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "CustomField2Command_Click")
        End Try

    End Sub

    Private Sub GridEX_Custom2_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Custom2.DoubleClick
        Try
            ' Flips the selector cell of the current row, then saves the change through the
            ' handler below.
            If GridEX_Custom2.GetValue(0) = True Then
                GridEX_Custom2.SetValue(0, False)
            Else
                GridEX_Custom2.SetValue(0, True)
            End If
            GridEX_Custom2_CellValueChanged(Nothing, Nothing)
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Custom2_dblClick")

        End Try
    End Sub

    Private Sub GridEX_Custom2_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Custom2.CellValueChanged
        Try
            ' A Nothing argument, as passed from the double-click handler, always gets through;
            ' otherwise only edits in the selector column are saved.
            If e Is Nothing OrElse e.Column.ActAsSelector Then
                If GridEX_Custom2.GetCheckedRows.Length = 0 Then
                    ' Saved under ".Filter2.<FieldName>.Selected", apart from the Custom1 keys, so
                    ' both panels can keep selections for the same field name.
                    Preferences.SetValue(Me.EntityName & ".Filter2." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected", "<<NONE>>")
                ElseIf GridEX_Custom2.GetCheckedRows.Length = GridEX_Custom2.RowCount Then
                    Preferences.SetValue(Me.EntityName & ".Filter2." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected", "<<ALL>>")
                Else
                    Dim Temp As String = String.Empty
                    For Each grdrow As GridEXRow In GridEX_Custom2.GetCheckedRows()
                        Dim PickItem As PickLists.PickListItem = grdrow.DataRow
                        ' Builds the same ":value:" token string that BindPanelCustom2 searches
                        ' with Contains.
                        Temp = Temp & ":" & PickItem.Value.ToString() & ":"
                    Next
                    Preferences.SetValue(Me.EntityName & ".Filter2." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected", Temp)
                End If

                ' Ctrl alone or Shift alone defers the refresh by setting
                ' NeedToRefreshAfterSelectingMultiples; any other key state refreshes now.
                If Not Control.ModifierKeys = Keys.Control And Not Control.ModifierKeys = Keys.Shift Then
                    RefreshList()
                Else
                    NeedToRefreshAfterSelectingMultiples = True

                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Custom2_CellValueChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Rebinds the Custom2 grid and re-applies its saved selection, icons, caption and row
    ''' position, in the same order as BindPanelCustom1.
    ''' </summary>
    Private Sub BindPanelCustom2()
        Try
            Dim CurrentUsersRow As Integer = Me.GridEX_Custom2.Row
            Dim CurrentUsersFirstROW As Integer = Me.GridEX_Custom2.FirstRow
            ' Clears the old binding first, so the grid is empty before the new picklist items are
            ' bound.
            Me.GridEX_Custom2.SetDataBinding(Nothing, Nothing)
            GridEX_Custom2.SetDataBinding(GetPickListArray(Preferences.GetValue(EntityName & ".Filter.CurrentCustom2Picklist")), "items")

            Dim sCheckedItems2 As String = Preferences.GetValue(EntityName & ".Filter2." & Preferences.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected")
            Select Case sCheckedItems2
                ' An empty value, meaning no selection saved yet for this field, checks every row.
                Case "<<ALL>>", ""
                    Me.GridEX_Custom2.CheckAllRecords()
                Case "<<NONE>>"
                    Me.GridEX_Custom2.UnCheckAllRecords()
                Case Else
                    For Each grdrow As GridEXRow In Me.GridEX_Custom2.GetRows()
                        grdrow.IsChecked = sCheckedItems2.Contains(":" & CType(grdrow.DataRow, PickLists.PickListItem).Value.ToString() & ":")
                    Next

            End Select

            ' Icons are applied here after the checks because the images must follow the final
            ' IsChecked state.
            If HideIconsGDIError = True Then
                'do nothing
            Else
                For Each GrdRow As GridEXRow In GridEX_Custom2.GetRows

                    GrdRow.Cells(0).CellDisplayType = ColumnType.Image
                    GrdRow.Cells(0).Image = IIf(GrdRow.IsChecked, ImageListTrueFalsePrefs.Images("true"), ImageListTrueFalsePrefs.Images("false"))
                Next
            End If


            Dim strCustom2 As String = Preferences.GetValue(EntityName & ".Filter.CurrentCustom2FieldName")
            If strCustom2 = String.Empty Then strCustom2 = "<picklist>"
            Me.uiPanelCustom2.Text = strCustom2

            'REM Try set currect position to what it was 
            If GridEX_Custom2.RowCount > CurrentUsersRow And CurrentUsersRow > -1 And GridEX_Custom2.RowCount > 0 Then
                Me.GridEX_Custom2.FirstRow = CurrentUsersFirstROW
                Me.GridEX_Custom2.Row = CurrentUsersRow
            Else
                If GridEX_Custom2.RowCount <> 0 Then
                    GridEX_Custom2.FirstRow = 0
                    GridEX_Custom2.Row = 0
                    GridEX_Custom2.EnsureVisible(0)
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "BindPanelCustom2")
        End Try

    End Sub
#End Region

End Class
