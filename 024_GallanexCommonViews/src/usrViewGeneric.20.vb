' Part of a grid-hosting user control. It lets users reorder rows through a stored position field,
' responds to mouse and column events on the Janus GridEX grid, and prepares the context menus. A
' right-click opens either the column menu or an entity menu, and each entity-menu path calls
' SetMenuConditions first so labels and enabled states match the current state of the grid, panels
' and preferences. A row move writes the new position through the custom entity's field
' descriptor, saves it with Update, and then copies the value into the grid's data row so the
' display matches without a reload.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Gallanex.Common.Classes
Imports Act.Shared
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports Janus.Windows.GridEX
Imports System.ComponentModel
Imports Act.Framework.Permissions
Imports Act.Framework.MutableEntities

Partial Public Class usrViewGeneric
    Inherits UserControl


#Region "Main Purpose"
    ' Main Purpose:
    ' 1. Generic User Control to manage and filter data that is available to be viewed
    '


#Region " Declarations "
  
#End Region

#Region " CONSTRUCTOR "

#End Region


#Region " Functions & Procedures "


#End Region
#End Region

#Region "Custom Fields Variables"

#End Region

#Region " Declarations "

#End Region

#Region " Control Procedures "

    ''' <summary>
    ''' Lowers the current row's PositionInList by one, saves the entity, and then updates the
    ''' grid cell. For example, position 4 becomes 3.
    ''' </summary>
    Private Sub GridExRowMoveUp()
        Try
            Dim myindex As Integer
            ' The data row column is read and written with this same upper-cased key, so the read
            ' and the write-back always address the same column.
            Dim entFilterFieldnameUpper As String = PositionInListColumnKey.ToUpper
            myindex = CInt(Me.usrGridExGeneric.GridEX.GetRow.DataRow.item(entFilterFieldnameUpper) - 1)
            ' Range check on the new value: position 1 becomes 0 and passes, while position 0
            ' becomes -1 and is skipped, so nothing is saved. The upper bound is the grid's
            ' RowCount.
            If myindex >= 0 AndAlso myindex <= Me.usrGridExGeneric.GridEX.RowCount Then
                ' The descriptor is found by the alias "PositionInList". If it is not found,
                ' nothing is saved and the grid cell keeps its old value.
                Dim entFilterField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("PositionInList", EntityManager)
                Dim selectedContact As CustomSubEntityGallanex = GetSubEntityItem(Me.usrGridExGeneric.GridEX.GetRow())

                If entFilterField Is Nothing = False Then
                    entFilterField.SetValue(selectedContact, myindex)
                    ' The entity is saved before the grid cell changes, so if Update throws, the
                    ' catch runs and the grid still shows the stored value.
                    selectedContact.Update()
                    Me.usrGridExGeneric.GridEX.GetRow.DataRow.item(entFilterFieldnameUpper) = myindex
                End If
            End If
        Catch ex As PermissionDeniedException
            ' A permission denial is shown to the user; every other error is only logged.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "GridExRowMoveUp")
        End Try


    End Sub

    ''' <summary>
    ''' Mirrors GridExRowMoveUp but raises the position by one, for example 3 becomes 4. With 5
    ''' rows, position 5 would become 6, which exceeds RowCount, so it is rejected and nothing is
    ''' saved.
    ''' </summary>
    Private Sub GridExRowMoveDown()
        Try
            Dim myindex As Integer
            Dim entFilterFieldnameUpper As String = PositionInListColumnKey.ToUpper
            myindex = Me.usrGridExGeneric.GridEX.GetRow.DataRow.item(entFilterFieldnameUpper) + 1
            If myindex <= Me.usrGridExGeneric.GridEX.RowCount Then
                Dim entFilterField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("PositionInList", EntityManager)
                Dim selectedContact As CustomSubEntityGallanex = GetSubEntityItem(Me.usrGridExGeneric.GridEX.GetRow())

                If entFilterField Is Nothing = False Then
                    entFilterField.SetValue(selectedContact, myindex)
                    selectedContact.Update()
                    Me.usrGridExGeneric.GridEX.GetRow.DataRow.item(entFilterFieldnameUpper) = myindex
                End If
            End If
        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "GridExRowMoveDown")
        End Try


    End Sub


#End Region

#Region "Context Menu - Settings"

    ''' <summary>
    ''' For filter-row edits the typed value is passed through unconverted, so filter text is not
    ''' parsed into the column's data type. Other row types keep the grid's default parsing.
    ''' </summary>
    Private Sub GridEX1_ParseEditValue(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ParseEditValueEventArgs)
        If e.Row.RowType = RowType.FilterRow Then
            e.ConvertedValue = e.Value
        End If

    End Sub

    Private Sub GridEX1_ApplyingFilter(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try


            If Me.usrGridExGeneric.GridEX.FilterRow.Position = Me.usrGridExGeneric.GridEX.Row Then
            End If
        Catch ex As Exception
        End Try

    End Sub


    Private Sub GridEX1_ColumnMoved(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)


    End Sub

    ''' <summary>
    ''' Auto-sizing a column persists the layout through SavePreferences.
    ''' </summary>
    Private Sub GridEX1_ColumnAutoSize(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

        SavePreferences()

    End Sub

    ''' <summary>
    ''' Manual column sizing persists the layout the same way.
    ''' </summary>
    Private Sub GridEX1_SizingColumn(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.SizingColumnEventArgs)
        SavePreferences()

    End Sub

    Private Sub GridEX1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try


            ' Only right-clicks build a menu. HitTest decides which one, and a click on the
            ' group-by box shows no menu.
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                Dim gridexitem As GridArea = Me.usrGridExGeneric.GridEX.HitTest(e.X, e.Y)

                If gridexitem = GridArea.GroupByBox Then

                ElseIf gridexitem = GridArea.ColumnHeader Then
                    'column was selected - also need to check if the item clicked (context menu was on a column) 
                    CurrentGridEXColumn = Me.usrGridExGeneric.GridEX.ColumnFromPoint(e.X, e.Y)

                    If Me.usrGridExGeneric.GridEX.ColumnAutoResize Then mnuColumnsAutoFit.Text = "Turn Auto-Fit OFF" Else mnuColumnsAutoFit.Text = "Turn Auto-Fit ON (No Scroll)"
                    ' FrozenColumns counts columns from the left. With FrozenColumns = 3, a column
                    ' at Position 2 gives 3 >= 3, so "UnFreeze Columns" is offered; a column at
                    ' Position 3 gives 3 >= 4, false, so "Freeze Column" is offered.
                    If Me.usrGridExGeneric.GridEX.FrozenColumns >= CurrentGridEXColumn.Position + 1 Then mnuColumnsFrozen.Text = "UnFreeze Columns" Else mnuColumnsFrozen.Text = "Freeze Column"

                    Me.ContextMenuColumns.Show(Me)

                Else
                    ' Picklist view mode takes precedence over the host table. Outside picklist
                    ' mode, contacts get the contacts menu and every other table gets the generic
                    ' menu. Each branch binds the menu to the grid, refreshes its conditions, then
                    ' shows it.
                    Select Case EntityViewMode
                        Case EntityViewMode.Picklist
                            Me.UiCommandManager1.SetContextMenu(Me.usrGridExGeneric.GridEX, Me.ContextMenuPicklist)
                            SetMenuConditions()
                            Me.ContextMenuPicklist.Show(Me)
                        Case Else
                            Select Case HostTableName
                                Case ACTTableName.Contacts
                                    Me.UiCommandManager1.SetContextMenu(Me.usrGridExGeneric.GridEX, Me.ContextMenuACTContacts)
                                    SetMenuConditions()
                                    Me.ContextMenuACTContacts.Show(Me)
                                Case Else
                                    Me.UiCommandManager1.SetContextMenu(Me.usrGridExGeneric.GridEX, Me.ContextMenuGeneric)
                                    SetMenuConditions()
                                    Me.ContextMenuGeneric.Show(Me)
                            End Select
                    End Select

                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Drag selection: while the left button is held in multiple-selection mode, each row under the
    ''' pointer that differs from the current row is added to the selection.
    ''' </summary>
    Private Sub GridEX1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try


            If Me.usrGridExGeneric.GridEX.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection Then
                If e.Button = System.Windows.Forms.MouseButtons.Left Then
                    Dim newrow As Integer = Me.usrGridExGeneric.GridEX.RowPositionFromPoint(e.X, e.Y)
                    If newrow > -1 Then
                        If newrow <> Me.usrGridExGeneric.GridEX.Row Then
                            ' The selection is changed between GridEXRemoveHandlers and
                            ' GridEXAddHandlers, so these edits happen while the grid's handlers
                            ' are detached.
                            GridEXRemoveHandlers()
                            Me.usrGridExGeneric.GridEX.SelectedItems.Add(newrow)
                            If Me.PanelTagMode.Visible Then

                                ' TagModeList collects row positions without duplicates. The
                                ' selection is cleared and rebuilt from that list so rows tagged
                                ' in earlier drags stay selected. For example, a list of {2,5}
                                ' plus a drag over row 7 gives {2,5,7}, and all three are
                                ' selected.
                                If Me.TagModeList.IndexOf(newrow) = -1 Then Me.TagModeList.Add(newrow)
                                'If the utility in is tagging mode then check for saved positions
                                Me.usrGridExGeneric.GridEX.SelectedItems.Clear()

                                For Each RowPosition As Object In Me.TagModeList
                                    Me.usrGridExGeneric.GridEX.SelectedItems.Add(CInt(RowPosition))
                                Next
                            End If
                            GridEXAddHandlers()
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_MouseMove")
        End Try
    End Sub
    Private Sub GridEX1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The settings menu refreshes its labels and states each time it pops up.
    ''' </summary>
    Private Sub mnuSettings_Popup() Handles mnuSettings.Popup
        SetMenuConditions()
    End Sub

    Friend Sub SetMenuConditions()
        Try
            ' Contacts, tasks, cases and communication use the ACT menu setup; any other host
            ' table uses the generic setup.
            Select Case HostTableName

                Case ACTData.ACTTableName.Contacts, ACTData.ACTTableName.tasks, ACTData.ACTTableName.Cases, ACTData.ACTTableName.Communication
                    SetMenuConditionsACT()

                Case Else
                    SetMenuConditionsGeneric()
            End Select


        Catch ex As Exception
            LogError.Write(ex, "SetMenuConditions")
        End Try

    End Sub
    Friend Sub SetMenuConditionsACT()
        Try
            ' The schedule submenu is rebuilt from scratch on every call: the series and
            ' smart-task entries, a separator, then one entry per activity type.
            Me.mnuActivitySchedule.Commands.Clear()
            Me.mnuActivitySchedule.Commands.Add(Me.mnuActivityScheduleSeries)
            Me.mnuActivitySchedule.Commands.Add(Me.mnuActivityScheduleSmartTask)
            Dim newseperator = New Janus.Windows.UI.CommandBars.UICommand
            newseperator.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
            Me.mnuActivitySchedule.Commands.Add(newseperator)

            Dim menuactivityitems As ActivityType() = HostFramework.Activities.GetActivityTypes(True)

            Dim menuActivityItem As ActivityType
            Dim uiActivityCommand As Janus.Windows.UI.CommandBars.UICommand = Nothing
            Dim issperator As Boolean = False
            For Each menuActivityItem In menuactivityitems


                ' A command already in the manager under the type's GUID string is reused.
                ' Otherwise a new command is built with the key "Activity:" plus the GUID, and its
                ' TagString ends up holding the GUID because the second assignment replaces the
                ' name.
                If Me.UiCommandManager1.Commands.Contains(menuActivityItem.ActivityTypeGuid.ToString) Then
                    uiActivityCommand = Me.UiCommandManager1.Commands(menuActivityItem.ActivityTypeGuid.ToString)
                Else

                    uiActivityCommand = New Janus.Windows.UI.CommandBars.UICommand
                    uiActivityCommand.Text = menuActivityItem.Name
                    uiActivityCommand.TagString = menuActivityItem.Name
                    uiActivityCommand.Key = "Activity:" & menuActivityItem.ActivityTypeGuid.ToString
                    uiActivityCommand.Image = menuActivityItem.Image
                    uiActivityCommand.TagString = menuActivityItem.ActivityTypeGuid.ToString
                End If

                ' Only one separator is inserted, before the first custom activity type. For
                ' example, Call, Meeting, CustomA, CustomB becomes Call, Meeting, separator,
                ' CustomA, CustomB, in the order GetActivityTypes returns them.
                If issperator = False And menuActivityItem.IsCustom Then
                    issperator = True
                    Dim newseperator2 = New Janus.Windows.UI.CommandBars.UICommand
                    newseperator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
                    Me.mnuActivitySchedule.Commands.Add(newseperator2)
                End If
                Me.mnuActivitySchedule.Commands.Add(uiActivityCommand)

            Next


            ' The preference is compared exactly to the string "TRUE"; any other value shows "Show
            ' Toolbar".
            If Me.PreferencesEntity.GetValue("Toolbar.Visible") = "TRUE" Then Me.mnuViewToolbar.Text = "Hide Toolbar" Else Me.mnuViewToolbar.Text = "Show Toolbar"

            ' mnuGroupBy and mnuHeader1 toggle between Show and Hide, while mnuHeader reads "Open
            ' Group By" in both states.
            If Me.usrGridExGeneric.GridEX.GroupByBoxVisible Then
                Me.mnuGroupBy.Text = "Hide Group By"
                Me.mnuGroupBy.ToolTipText = "Hide Group By"
                Me.mnuHeader.Text = "Open Group By"
                Me.mnuHeader.ToolTipText = "Open Group By"
                Me.mnuHeader1.Text = "Hide Group By"
                Me.mnuHeader1.ToolTipText = "Hide Group By"
            Else
                Me.mnuGroupBy.Text = "Show Group By"
                Me.mnuGroupBy.ToolTipText = "Show Group By"
                Me.mnuHeader.Text = "Open Group By"
                Me.mnuHeader.ToolTipText = "Open Group By"
                Me.mnuHeader1.Text = "Show Group By"
                Me.mnuHeader1.ToolTipText = "Show Group By"
            End If




            ' Each label names the action that reverses the current state, for example "Hide
            ' Chart" when the chart panel is open.
            If Me.uiPanelChart.Closed = False Then Me.mnuShowChart.Text = "Hide Chart" Else Me.mnuShowChart.Text = "Show Chart"
            If Me.usrGridExGeneric.uiPanelFilter.Closed = False Then Me.mnuShowQuery.Text = "Hide Query" Else Me.mnuShowQuery.Text = "Show Query"
            If Me.usrGridExGeneric.GridEX.TotalRow = InheritableBoolean.True Then Me.mnuShowTotalRow.Text = "Hide Totals" Else Me.mnuShowTotalRow.Text = "Show Totals"

            If Me.PanelTagMode.Visible Then
                Me.mnuTagMode.Text = "Close Tag Mode"
                Me.mnuTagMode.ToolTipText = "Turn Tag Mode OFF"

            Else
                Me.mnuTagMode.Text = "Open Tag Mode"
                Me.mnuTagMode.ToolTipText = "Turn Tag Mode ON"

            End If

            ' A Row of -1 means there is no current row, so edit, duplicate and delete are
            ' disabled.
            If Me.usrGridExGeneric.GridEX.Row > -1 Then
                Me.mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If


            ' Expand and collapse appear on the contacts context menu only when the grid has at
            ' least one group, and they are looked up by their command keys.
            If Me.usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                Me.ContextMenuACTContacts.Commands(Me.mnuExpand.Key).Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.ContextMenuACTContacts.Commands(Me.mnuCollapse.Key).Visible = Janus.Windows.UI.InheritableBoolean.False
            Else
                Me.ContextMenuACTContacts.Commands(Me.mnuExpand.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.ContextMenuACTContacts.Commands(Me.mnuCollapse.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
            End If


            ' The navigation bar is refreshed after all menu states are set.
            Me.UpdateNavigationBar()


        Catch ex As Exception
            LogError.Write(ex, "SetMenuConditionsACT")
        End Try
    End Sub

#End Region


End Class
