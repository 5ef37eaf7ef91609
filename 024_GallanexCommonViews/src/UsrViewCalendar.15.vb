#Region " Imports "

Imports System.IO

Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.GridEx

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Act.Framework
Imports Act.Shared.Licensing
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes.Activities

Imports Act.Framework.Teams

#End Region

Partial Public Class UsrViewCalendar
    Inherits UserControl

#Region " ================ CALENDAR : RESOURCE SELECTION HELPERS  ================= "

    ''' <summary>
    ''' Builds a list of the Column2 values of priority rules whose isEnabled equals "TRUE" and
    ''' whose Column2 is not empty, in table order; for example, enabled rows "High" and "Urgent"
    ''' plus a disabled "Low" give "High,Urgent,". It reads odsPriorities, so BindPriorities must
    ''' have loaded it first. If the DataSet or its "Rules" table is missing, the exception is
    ''' logged and Nothing is returned, so a caller can tell a failure (Nothing) from no enabled
    ''' rules (an empty string).
    ''' </summary>
    Public Function GetDataMembersColorRule() As String

        Try

            Dim strReturn As String = String.Empty

            For Each dr As DataRow In odsPriorities.Tables("Rules").Rows

                If dr("isEnabled") = "TRUE" And (dr("Column2") <> String.Empty) Then
                    ' Every matching value is followed by a comma, the last one included, so the
                    ' result ends in a comma whenever any rule matched.
                    strReturn = strReturn + dr("Column2") + ","
                End If

            Next

            Return strReturn

        Catch ex As Exception
            LogError.Write(ex, "GetDataMembersColorRule")
            Return Nothing
        End Try

    End Function

    ' ------------------------------------------ CONTEXT MENU : SELECTED RESOURCES LIST
    Public Sub GridEX_Resources_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Resources.MouseUp

        Try
            ' Only a right-button release opens the menu, and a release over an empty part of the
            ' grid (GridArea.Empty) returns without touching the menu at all.
            If e.Button = System.Windows.Forms.MouseButtons.Right Then

                If GridEX_Resources.HitTest(e.X, e.Y) = GridArea.Empty Then
                    Exit Sub
                End If

                '---- CREATE RESOURCE SET LIST

                Dim strBaseFolderDepartment As String = String.Empty

                strBaseFolderDepartment = PreferencesCVP.PreferenceFolderShared

                Dim objResources As New DirectoryInfo(strBaseFolderDepartment)
                Dim filesResources As System.IO.FileInfo = Nothing

                ' The resource sets are the *.res files directly inside the shared preference
                ' folder. If that folder does not exist, GetFiles throws, the error is logged
                ' below and no menu is shown.
                Dim resourceSets() As System.IO.FileInfo = objResources.GetFiles("*.res")

                ' CLEAR : RESOURCE MENU
                mnuSelectResourceSet.Commands.Clear()

                ' The submenu was emptied just above, so every right-click rebuilds it from the
                ' files present at that moment and items never pile up across clicks; with no .res
                ' files the submenu stays empty.
                For Each filesResources In resourceSets

                    ' CREATE NEW RESOURCE SET ITEM
                    Dim mItem As New UICommand(BaseTeamCommand)

                    ' ASSIGN MENU ITEM TEXT
                    mItem.Text = Path.GetFileNameWithoutExtension(filesResources.Name)

                    ' ASSIGN MENU ITEM Tag(Path)
                    mItem.TagString = filesResources.FullName
                    ' Text shows the bare file name while both TagString and Tag carry the full
                    ' path, so a file Sales.res in the shared folder appears as "Sales" and is
                    ' tagged with its full path.
                    mItem.Tag = filesResources.FullName

                    ' ADD ITEM TO RESOURCE SET MENU
                    mnuSelectResourceSet.Commands.Add(mItem)

                    ' The handler is attached to the item created in this pass, so each item gets
                    ' one Click subscription even though the menu is rebuilt on every right-click.
                    AddHandler mItem.Click, AddressOf BaseResourcesCommand_Click
                Next

                ' -------------------- CONTEX ITEM MENU :::
                mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

                ' These menu items are shared with the priority, type and user grids, whose
                ' MouseUp handlers overwrite the same Tags with their own grid names, so a Tag
                ' reflects only the grid that was right-clicked most recently.
                mnuSelectAll.Tag = "GridEX_Resources"
                mnuSelectNone.Tag = "GridEX_Resources"
                mnuSelectorRefresh.Tag = "GridEX_Resources"

                mnuMakeUniqColumns.Tag = "GridEX_Resources"
                mnuMakeSingleColumn.Tag = "GridEX_Resources"

                mnuMakeUniqColumns.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuMakeSingleColumn.Enabled = Janus.Windows.UI.InheritableBoolean.True

                mnuActivityManager.Tag = "GridEX_Resources"
                ' The manage item's text and image are swapped per grid as well: this grid sets
                ' "Manage Resources..." with image 106, while the priority, type and user grids
                ' set 108, 105 and 70.
                mnuActivityManager.Text = "Manage Resources..."
                mnuActivityManager.ImageIndex = 106
                mnuActivityManager.Enabled = Janus.Windows.UI.InheritableBoolean.True

                ' MANAGE VISIBLITY OF MENU ITEMS :
                Me.mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuManageTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuUsersShowteams.Visible = Janus.Windows.UI.InheritableBoolean.False
                ' The resource-set builder and resource-set list are made visible only here; the
                ' priority, type and user handlers hide them again, and the team items stay hidden
                ' for this grid.
                Me.mnuResourceSetBuilder.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuSelectResourceSet.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuManageTeams.Visible = Janus.Windows.UI.InheritableBoolean.False

                ' The menu is opened only after every item above has been configured, so its
                ' contents match the grid that was clicked.
                ContextMenuFilterPanels.Show(Me)

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Resources_MouseUp")
        End Try

    End Sub

    ' DOUBLE CLICK : OPEN "COLUMNS" TAB
    Private Sub GridEX_Resources_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Resources.DoubleClick
        ' A double-click anywhere on the resources grid passes the tab name "TabColumns" to
        ' OpenAbout.
        OpenAbout("TabColumns")
    End Sub

    ''' <summary>
    ''' Only edits in the column marked ActAsSelector, which is the row checkbox, are acted on;
    ''' edits to any other column are ignored.
    ''' </summary>
    Private Sub GridEX_Resources_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Resources.CellValueChanged

        Try
            With GridEX_Resources
                If e.Column.ActAsSelector Then
                    ' Column 1 is a checkbox
                    Dim boolSelected As Boolean = False
                    ' GetRow() gives the grid's current row, which is the row being edited, and
                    ' its IsChecked holds the new state.
                    boolSelected = GridEX_Resources.GetRow().IsChecked

                    ' Get the name of that column
                    Dim strKey As String = GridEX_Resources.GetRow().DataRow.Key

                    ' Get this enableID
                    For Each drrows As DataRow In odsResouces.Tables("Rules").Rows
                        ' Assign to row
                        If drrows("Key") = strKey Then
                            ' Unlike the priority and type handlers, which compare Column2,
                            ' resource rules are matched on their "Key" column, and every row
                            ' whose key matches takes the new state. The grid is not rebound
                            ' afterwards, so its rows keep the wrappers built at the last bind.
                            drrows("isEnabled") = boolSelected
                        End If
                    Next

                    'Save to XML
                    odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResources, XmlWriteMode.WriteSchema)

                    ' Not applies to each comparison, so the refresh is skipped only when the held
                    ' modifiers are exactly Ctrl or exactly Shift. With Ctrl and Shift held
                    ' together, ModifierKeys is Control Or Shift, which equals neither, so the
                    ' calendar still refreshes.
                    If Not Control.ModifierKeys = Keys.Control And Not Control.ModifierKeys = Keys.Shift Then
                        RefreshCalendar()
                    Else
                        ' Only the refresh is deferred; the change was already written to XML
                        ' above, so the saved rules are current even while the redraw waits.
                        NeedToRefreshAfterSelectingMultiples = True
                    End If

                End If
                ' ************************************ END SELECTION CHECK BOXES ********************************

            End With ' END WITH - GridEX_Resources

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Resources_CellValueChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Runs as each grid row loads during binding. Only record rows get a check state, so group and
    ''' header rows are left alone. The row's DataRow is cast to myGridEXFormatCondition; if the
    ''' bound object is some other type, the cast throws, the error is logged and that row's
    ''' checkbox is not set.
    ''' </summary>
    Private Sub GridEX_Resources_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Resources.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Resources_LoadingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces odsResouces with a fresh load from the resources XML file, then builds one
    ''' GridExBase wrapper per rule row, passing "Column2". Rows are put in SortID order through a
    ''' DataView before wrapping. BindPriorities and BindTypes instead wrap the rows first and sort
    ''' the list afterwards; all three bind their wrappers in ascending SortID order.
    ''' </summary>
    Private Sub BindResourcesCalendar()
        Try

            ' ------------------------------------ GET CALENDAR RESOURCES
            Me.odsResouces = LoadCalendarResourcesFromXML(Me.HostFramework, PreferencesCVP.xmlFileNameCalendarResources)


            ' The panel caption is reset to "Resources" on every bind.
            uiPanelResources.Text = "Resources"

            Dim GUID_NULL As System.Guid
            Dim ArrRows As New ArrayList()

            Dim v = New DataView()
            v.Table = odsResouces.Tables("Rules")
            ' A DataView sort is ascending when no direction is given, so rules with SortID 3, 1,
            ' 2 are wrapped and bound in the order 1, 2, 3.
            v.Sort = "SortID"

            For Each r As DataRowView In v
                ArrRows.Add(GridExBase(GridEX_Resources, r.Row, 0, "Column2", GUID_NULL))
            Next

            ' The new ArrayList replaces whatever the grid showed before, and loading its rows
            ' raises LoadingRow, where each checkbox is set from Enabled.
            GridEX_Resources.SetDataBinding(ArrRows, "") ' Place ArrayList in GridEX
            ' **********************************************************************************************

        Catch ex As Exception
            ' On failure the error is logged and nothing is rethrown; if the load succeeded but a
            ' later step failed, odsResouces already holds the new data while the grid keeps its
            ' old binding.
            LogError.Write(ex, "BindResourcesCalendar")
        End Try
    End Sub

    ' ---------------------------------------- CONTEXT MENU : SELECTED PRIORITIES LIST
    Public Sub GridEX_Priorities_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Priorities.MouseUp
        Try
            ' Same shared-menu setup as the resources grid, except that no resource-set list is
            ' built and both resource-set items are hidden.
            If e.Button = System.Windows.Forms.MouseButtons.Right Then

                If GridEX_Priorities.HitTest(e.X, e.Y) = GridArea.Empty Then
                    Exit Sub
                End If

                ' ------------------------ CONTEX ITEM MENU :::

                mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

                mnuSelectAll.Tag = "GridEX_Priorities"
                mnuSelectNone.Tag = "GridEX_Priorities"
                mnuSelectorRefresh.Tag = "GridEX_Priorities"

                mnuMakeUniqColumns.Tag = "GridEX_Priorities"
                mnuMakeSingleColumn.Tag = "GridEX_Priorities"

                mnuMakeUniqColumns.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuMakeSingleColumn.Enabled = Janus.Windows.UI.InheritableBoolean.True

                mnuActivityManager.Tag = "GridEX_Priorities"
                mnuActivityManager.ImageIndex = 108
                mnuActivityManager.Text = "Manage Priorities..."
                mnuActivityManager.Enabled = Janus.Windows.UI.InheritableBoolean.True

                ' MANAGE VISIBLITY OF MENU ITEMS :
                Me.mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuManageTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuUsersShowteams.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuResourceSetBuilder.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuSelectResourceSet.Visible = Janus.Windows.UI.InheritableBoolean.False
                ' Only this handler makes the single-column item visible; the other handlers
                ' change only its Tag and Enabled, so its visibility otherwise stays as it was
                ' last set.
                Me.mnuMakeSingleColumn.Visible = Janus.Windows.UI.InheritableBoolean.True
                ' ****************************************************************************

                ContextMenuFilterPanels.Show(Me)

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Priorities_MouseUp")
        End Try

    End Sub

    Private Sub GridEX_Priorities_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Priorities.DoubleClick
    End Sub

    Private Sub GridEX_Priorities_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Priorities.CellValueChanged

        Try
            With GridEX_Priorities
                If e.Column.ActAsSelector Then
                    ' Column 1 is a checkbox
                    Dim boolSelected As Boolean = False
                    boolSelected = GridEX_Priorities.GetRow().IsChecked

                    ' Get name of that column
                    Dim strKey As String = GridEX_Priorities.GetRow().DataRow.Key

                    ' Get this enableID
                    For Each drrows As DataRow In odsPriorities.Tables("Rules").Rows
                        ' Priority rules are matched on Column2 against the wrapper's Key, and
                        ' every matching row takes the new state. The file must be written before
                        ' BindPriorities runs, because BindPriorities reloads odsPriorities from
                        ' that same file; rebinding first would drop the change.
                        If drrows("Column2") = strKey Then
                            drrows("isEnabled") = boolSelected
                        End If
                    Next

                    'Save to XML
                    odsPriorities.WriteXml(PreferencesCVP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)

                    'Rebind
                    BindPriorities()

                    ' Same modifier rule as the resources grid: exactly Ctrl or exactly Shift
                    ' defers the refresh through the flag, and any other combination refreshes
                    ' now.
                    If Not Control.ModifierKeys = Keys.Control And Not Control.ModifierKeys = Keys.Shift Then
                        RefreshCalendar()
                    Else
                        NeedToRefreshAfterSelectingMultiples = True
                    End If

                End If

            End With
        Catch ex As Exception
            LogError.Write(ex, "Calendar_Priorities_CellValueChanged  ")
        End Try

    End Sub

    Private Sub GridEX_Priorities_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Priorities.FormattingRow
    End Sub

    ''' <summary>
    ''' Same check-state rule as the resources grid: record rows take their checkbox from the
    ''' wrapper's Enabled, and other row types are skipped.
    ''' </summary>
    Private Sub GridEX_Priorities_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Priorities.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Priorities_LoadingRow")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads odsPriorities from its XML file, discarding any edits to the earlier DataSet that
    ''' were not saved, and rebinds the priorities grid from it.
    ''' </summary>
    Friend Sub BindPriorities()
        Try
            ' ------------------------------------ GET CALENDAR PRIORITIES
            Me.odsPriorities = LoadCalendarPrioritiesFromXML(Me.HostFramework, PreferencesCVP.xmlFileNameCalendarPriorities)

            Dim GUID_NULL As System.Guid
            Dim ArrRows As New ArrayList()

            For Each r As DataRow In odsPriorities.Tables("Rules").Rows
                ArrRows.Add(GridExBase(GridEX_Priorities, r, 0, "Column2", GUID_NULL))
            Next

            ' Sorts the whole list, from index 0 to Count - 1, by "SortID", so rules stored in the
            ' table with SortIDs 2, 5, 1 are bound as 1, 2, 5; table order is not kept.
            Arrays.SortObjectCol(ArrRows, 0, ArrRows.Count - 1, "SortID")

            GridEX_Priorities.SetDataBinding(ArrRows, "") ' Place ArrayList in GridEX
            ' **********************************************************************************************

        Catch ex As Exception
            LogError.Write(ex, "BindPrioritiesCalendar")
        End Try

    End Sub

    ' ---------------------------------------------- EVENTS GRIDEX ------------------------------------------------------

    Public Sub GridEX_Events_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Events_MouseUp")
        End Try

    End Sub ' End GridEX_Events_MouseUp   

    Private Sub GridEX_Events_dblClick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GridEX_Events_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

        Try
        Catch ex As Exception
            LogError.Write(ex, "Calendar_Types_CellValueChanged : ")
        End Try

    End Sub

    Private Sub GridEX_Events_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)

    End Sub

    Private Sub GridEX_Events_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Events_LoadingRow : ")
        End Try
    End Sub

    Public Sub BindEventsCalendar()

        Try
        Catch ex As Exception
            LogError.Write(ex, "BindEventsCalendar")
        End Try

    End Sub

    ' ---------------------------------------------- TYPES GRIDEX ------------------------------------------------------

    ' ---------------------------------------- CONTEXT MENU : SELECTED TYPES LIST
    Public Sub GridEX_Types_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Types.MouseUp
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Right Then

                If GridEX_Types.HitTest(e.X, e.Y) = GridArea.Empty Then
                    Exit Sub
                End If

                ' ------------------------ CONTEX ITEM MENU :::

                mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

                mnuSelectAll.Tag = "GridEX_Types"
                mnuSelectNone.Tag = "GridEX_Types"
                mnuSelectorRefresh.Tag = "GridEX_Types"

                mnuMakeUniqColumns.Tag = "GridEX_Types"
                mnuMakeSingleColumn.Tag = "GridEX_Types"

                mnuMakeUniqColumns.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuMakeSingleColumn.Enabled = Janus.Windows.UI.InheritableBoolean.True

                mnuActivityManager.Tag = "GridEX_Types"
                ' This grid's manage item reads "Manage Activity Types..." with image 105, and the
                ' team and resource-set items are all hidden.
                mnuActivityManager.ImageIndex = 105
                mnuActivityManager.Text = "Manage Activity Types..."
                mnuActivityManager.Enabled = Janus.Windows.UI.InheritableBoolean.True

                ' MANAGE VISIBLITY OF MENU ITEMS :
                Me.mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuManageTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuUsersShowteams.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuResourceSetBuilder.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuSelectResourceSet.Visible = Janus.Windows.UI.InheritableBoolean.False
                ' ****************************************************************************

                ContextMenuFilterPanels.Show(Me)

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Types_MouseUp")
        End Try

    End Sub ' End GridEX_Types_MouseUp   

    Private Sub GridEX_Types_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Types.DoubleClick
    End Sub

    Private Sub GridEX_Types_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Types.CellValueChanged

        Try
            With GridEX_Types
                If e.Column.ActAsSelector Then

                    ' Column "Boolean" is a checkbox
                    Dim boolSelected As Boolean = False
                    boolSelected = GridEX_Types.GetRow().IsChecked

                    ' Get name of that column
                    Dim strKey As String = GridEX_Types.GetRow().DataRow.Key

                    ' Get this enableID
                    For Each drrows As DataRow In odsTypes.Tables("Rules").Rows
                        ' Types are matched on Column2, as priorities are. The XML write comes
                        ' before BindTypes because BindTypes reloads odsTypes from that file, so
                        ' after the rebind the grid shows the saved state.
                        If drrows("Column2") = strKey Then
                            drrows("isEnabled") = boolSelected
                        End If
                    Next

                    'Save to XML
                    odsTypes.WriteXml(PreferencesCVP.xmlFileNameCalendarTypes, XmlWriteMode.WriteSchema)

                    ' Bind GridEX
                    BindTypes()

                    ' ********************************************************** HOLD DOWN CONTROL : DONT REFRESH
                    If Not Control.ModifierKeys = Keys.Control And Not Control.ModifierKeys = Keys.Shift Then
                        RefreshCalendar()
                    Else
                        NeedToRefreshAfterSelectingMultiples = True
                    End If
                    ' **********************************************************************************************************

                End If ' End Selection Checking
            End With

        Catch ex As Exception
            LogError.Write(ex, "Calendar_Types_CellValueChanged : ")
        End Try

    End Sub

    Private Sub GridEX_Types_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Types.FormattingRow


    End Sub

    Private Sub GridEX_Types_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Types.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Types_LoadingRow : ")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads odsTypes from the activity types XML file and binds it the same way BindPriorities
    ''' binds priorities: one GridExBase wrapper per rule row, then the whole list sorted by SortID.
    ''' </summary>
    Friend Sub BindTypes()

        Try

            ' ------------------------------------ GET ACTIVITY TYPES
            Me.odsTypes = LoadActivityTypesFromXML(Me.HostFramework, PreferencesCVP.xmlFileNameCalendarTypes, False)

            Dim GUID_NULL As System.Guid
            Dim ArrRows As New ArrayList

            For Each r As DataRow In odsTypes.Tables("Rules").Rows
                ArrRows.Add(GridExBase(GridEX_Types, r, 0, "Column2", GUID_NULL))
            Next

            ' SORT ARRAYLIST IN BASE OF SORT-ID
            Arrays.SortObjectCol(ArrRows, 0, ArrRows.Count - 1, "SortID")

            GridEX_Types.SetDataBinding(ArrRows, "") ' Place ArrayList in GridEX
            ' **********************************************************************************************

        Catch ex As Exception
            LogError.Write(ex, "BindTypes")
        End Try
    End Sub

    ' ---------------------------------------------- USERS GRIDEX -------------------------------------------------------

    Public Sub GridEX_AvailUsers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEx_Users.MouseUp
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Right Then

                ' EXIT IF OUT OF GRID :: NO THING TO GO ! 
                If GridEx_Users.HitTest(e.X, e.Y) = GridArea.Empty Then
                    Exit Sub
                End If

                ' MANAGE VISIBLITY OF MENU ITEMS :
                If HostFramework.LicenseManager.ProductTier = ProductTier.Silver Then
                    ' On the Silver product tier the team submenu is hidden entirely. On other
                    ' tiers it is shown, but disabled when HostFramework lists no teams.
                    Me.mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                Else
                    Me.mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.True

                    If HostFramework.Teams.Teams.Length = 0 Then
                        Me.mnuSelectTeams.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    Else

                        Me.mnuSelectTeams.Enabled = Janus.Windows.UI.InheritableBoolean.True

                        ' clear teams item
                        mnuSelectTeams.Commands.Clear()

                        ' --------------------- CREATE TEAM ITEMS DYNAMICALLY
                        For Each objTeam As Team In HostFramework.Teams.Teams

                            ' Each team becomes one item built from BaseTeamCommand, labelled with
                            ' its name and roster size, so a team "Sales" with 4 roster members
                            ' shows "Sales (4)". Tag holds the team ID and TagString holds its
                            ' description.
                            Dim item As New UICommand(BaseTeamCommand)
                            item.Text = objTeam.Name + " (" + objTeam.Roster.Length.ToString + ")"
                            item.TagString = objTeam.Description
                            item.Tag = objTeam.ID
                            mnuSelectTeams.Commands.Add(item)

                            ' As with the resource sets, the submenu was cleared first and the
                            ' handler goes on an item created in this pass, so every right-click
                            ' leaves one item per current team.
                            AddHandler item.Click, AddressOf BaseTeamsCommand_Click


                        Next

                    End If

                End If

                ' -------------------- CONTEX ITEM MENU :::

                mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

                mnuSelectAll.Tag = "GridEX_AvailUsers"
                mnuSelectNone.Tag = "GridEX_AvailUsers"
                mnuSelectorRefresh.Tag = "GridEX_AvailUsers"

                mnuMakeUniqColumns.Tag = "GridEX_AvailUsers"
                mnuMakeSingleColumn.Tag = "GridEX_AvailUsers"

                mnuMakeUniqColumns.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuMakeSingleColumn.Enabled = Janus.Windows.UI.InheritableBoolean.True

                mnuActivityManager.Tag = "GridEX_AvailUsers"
                mnuActivityManager.ImageIndex = 70
                mnuActivityManager.Text = "Manage Users..."
                mnuActivityManager.Enabled = Janus.Windows.UI.InheritableBoolean.True

                ' MANAGE VISIBLITY OF MENU ITEMS :
                Me.mnuManageTeams.Visible = Janus.Windows.UI.InheritableBoolean.True
                ' Unlike the resource, priority and type grids, this grid shows the
                ' team-management item; the team list's visibility was already set above according
                ' to the license tier.
                Me.mnuUsersShowteams.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuResourceSetBuilder.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuSelectResourceSet.Visible = Janus.Windows.UI.InheritableBoolean.False
                ' ****************************************************************************

                ContextMenuFilterPanels.Show(Me)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_AvailUsers_MouseUp")
        End Try

    End Sub ' End GridEX_AvailUsers_MouseUp   

    Private Sub GridEX_AvailUsers_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEx_Users.DoubleClick
    End Sub

#End Region

End Class ' CLASS ENDS
