' Drives the filter panels of a calendar user control: resources, priorities, activity types and
' users. The bind methods load a DataSet from an XML preferences file, wrap each row of its
' "Rules" table with GridExFunctions.GridExBase, order the wrappers by SortID and bind the list to
' a grid. The LoadingRow handlers then copy each wrapper's Enabled flag into the row's checkbox.
' The CellValueChanged handlers write the new checked state back into the Rules table, save the
' XML, and refresh the calendar unless Ctrl or Shift is held. The MouseUp handlers reuse one
' context menu, ContextMenuFilterPanels, retagging its commands with the grid's name and switching
' which items are visible before showing it, and exceptions are logged with LogError.Write rather
' than rethrown.
Imports System.IO
Imports Gallanex.Common.Classes
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Builds a comma-terminated list of the Column2 values of the enabled priority rules, read
    ''' from the odsPriorities set loaded by BindPriorities. For example, enabled rows "High" and
    ''' "Urgent" give "High,Urgent,". If no row qualifies the result is an empty string.
    ''' </summary>
    Public Function GetDataMembersColorRule() As String
        Try
            Dim tempString As String = String.Empty
            For Each dRow As DataRow In odsPriorities.Tables("Rules").Rows
                ' Both tests are always evaluated because And does not short-circuit, so a row is
                ' taken only when it is flagged enabled and has a non-empty Column2.
                If dRow.Item("isEnabled") = "TRUE" And dRow.Item("Column2") <> String.Empty Then
                    ' A comma follows every value, including the last one, so callers receive a
                    ' trailing separator.
                    tempString = tempString + dRow.Item("Column2") + ","

                End If
            Next
            Return tempString
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GetDataMembersColorRule")
            ' A failure returns Nothing rather than an empty string, so callers can get either of
            ' the two.
            Return Nothing
        End Try
    End Function


#Region " Resources "


    ''' <summary>
    ''' On a right-click anywhere inside the resources grid, rebuilds the resource-set submenu from
    ''' the *.res files in the shared preference folder. It then points the shared filter commands
    ''' at this grid and shows the context menu.
    ''' </summary>
    Public Sub GridEX_Resources_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Resources.MouseUp
        Try
            If e.Button = MouseButtons.Right Then
                ' A click that lands outside the grid's areas does nothing; every other hit area
                ' opens the menu.
                Select Case GridEX_Resources.HitTest(e.X, e.Y)
                    Case GridArea.Outside
                    Case Else
                        Dim resDir As String = String.Empty
                        resDir = PreferencesCVP.PreferenceFolderShared
                        Dim dirInfo As New DirectoryInfo(resDir)
                        ' Only the top folder is searched. A three-letter extension pattern also
                        ' matches longer extensions that start with it, such as ".resx".
                        Dim files() As FileInfo = dirInfo.GetFiles("*.res")

                        ' Clearing first keeps repeated right-clicks from piling up duplicate
                        ' entries.
                        mnuSelectResourceSet.Commands.Clear()
                        For Each tempFile As FileInfo In files
                            Dim mnuTeam As New Janus.Windows.UI.CommandBars.UICommand(BaseTeamCommand)
                            ' The extension is dropped. For example, "Rooms.res" shows as "Rooms".
                            mnuTeam.Text = Path.GetFileNameWithoutExtension(tempFile.Name)
                            ' The full path goes into both Tag and TagString, so
                            ' BaseResourcesCommand_Click can find the chosen file from either
                            ' property.
                            mnuTeam.TagString = tempFile.FullName
                            mnuTeam.Tag = tempFile.FullName
                            Me.mnuSelectResourceSet.Commands.Add(mnuTeam)
                            AddHandler mnuTeam.Click, AddressOf BaseResourcesCommand_Click
                        Next
                        mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        ' The same command objects serve all four grids, so the tag is what
                        ' records which grid the menu was opened from.
                        mnuSelectAll.Tag = "GridEX_Resources"
                        mnuSelectNone.Tag = "GridEX_Resources"
                        mnuSelectorRefresh.Tag = "GridEX_Resources"
                        mnuMakeUniqColumns.Tag = "GridEX_Resources"
                        mnuMakeSingleColumn.Tag = "GridEX_Resources"
                        mnuMakeUniqColumns.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuMakeSingleColumn.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuActivityManager.Tag = "GridEX_Resources"

                        ' The caption and image are rewritten on each open because the other
                        ' grids' handlers set their own values on this same command.
                        mnuActivityManager.Text = "Manage Resources..."
                        mnuActivityManager.ImageIndex = 106

                        mnuActivityManager.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        ' Team items are hidden and resource-set items are shown, since the
                        ' previous menu may have been configured for another grid.
                        Me.mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuManageTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuUsersShowteams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuResourceSetBuilder.Visible = Janus.Windows.UI.InheritableBoolean.True
                        Me.mnuSelectResourceSet.Visible = Janus.Windows.UI.InheritableBoolean.True
                        Me.mnuManageTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        ' Shows the menu relative to this control.
                        ContextMenuFilterPanels.Show(Me)
                End Select
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_Resources_MouseUp")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the about view on its "TabColumns" page.
    ''' </summary>
    Private Sub GridEX_Resources_dblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_Resources.DoubleClick
        OpenAbout("TabColumns")

    End Sub


    ''' <summary>
    ''' Reacts only to changes in the selector (checkbox) column. It copies the current row's
    ''' checked state onto every Rules row whose "Key" column equals the wrapper's key, then saves
    ''' the file. Unlike the priorities and types handlers, it matches on "Key" rather than
    ''' "Column2" and does not rebind the grid.
    ''' </summary>
    Private Sub GridEX_Resources_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Resources.CellValueChanged
        Try
            If e.Column.ActAsSelector = True Then
                Dim bState As Boolean = False
                bState = CType(GridEX_Resources.GetRow.IsChecked, Boolean)
                Dim sKey As String
                sKey = GridEX_Resources.GetRow.DataRow.Key
                For Each dRow As DataRow In odsResouces.Tables("Rules").Rows
                    If dRow.Item("Key") = sKey Then
                        dRow.Item("isEnabled") = bState
                    End If
                Next
                ' WriteSchema stores the column types with the data, so a later reload of this
                ' file restores them.
                odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResources, System.Data.XmlWriteMode.WriteSchema)
                ' The refresh is skipped only when exactly Ctrl or exactly Shift is held.
                ' Ctrl+Shift together gives Control Or Shift, which equals neither value, so the
                ' calendar still refreshes.
                If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then
                    RefreshCalendar()
                Else
                    ' Defers the refresh while the user builds a multiple selection, leaving it
                    ' for whoever reads this flag.
                    NeedToRefreshAfterSelectingMultiples = True
                End If

            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_Resources_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Record rows only, so header and group rows are skipped. The bound object is the wrapper
    ''' created in BindResourcesCalendar, and its Enabled flag sets the checkbox. Cell 0 then shows
    ''' the true or false image to match.
    ''' </summary>
    Private Sub GridEX_Resources_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Resources.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition), GridEXFormatCondition).Enabled
                e.Row.Cells(0).CellDisplayType = Janus.Windows.GridEX.ColumnType.CheckBox
                e.Row.Cells(0).Image = IIf(e.Row.IsChecked, ImageListTrueFalsePrefs.Images("true"), ImageListTrueFalsePrefs.Images("false"))
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_Resources_LoadingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads odsResouces from its XML file and so replaces the set that CellValueChanged edits.
    ''' Rows are read through a DataView sorted by SortID, so the wrappers are added already in
    ''' display order before binding.
    ''' </summary>
    Private Sub BindResourcesCalendar()
        Try
            odsResouces = Activities.LoadCalendarResourcesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarResources)
            uiPanelResources.Text = "Resources"
            Dim mySemaphore As ArrayList
            mySemaphore = New ArrayList()
            Dim semList As DataView
            semList = New DataView()
            semList.Table = odsResouces.Tables("Rules")
            semList.Sort = "SortID"

            For Each drView As DataRowView In semList
                ' Each wrapper is the object that the LoadingRow handler later casts to
                ' GridEXFormatCondition.
                mySemaphore.Add(GridExFunctions.GridExBase(GridEX_Resources, drView.Row, 0, "Column2", Nothing))
            Next
            GridEX_Resources.SetDataBinding(mySemaphore, "")
        Catch ex As Exception
            Utilities.LogError.Write(ex, "BindResourcesCalendar")
        End Try
    End Sub
#End Region

#Region " Priorities "


    ''' <summary>
    ''' Same menu setup as the resources grid, but without building the resource-set submenu.
    ''' </summary>
    Public Sub GridEX_Priorities_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Priorities.MouseUp
        Try
            If e.Button = MouseButtons.Right Then
                Select Case GridEX_Priorities.HitTest(e.X, e.Y)
                    Case GridArea.Outside

                    Case Else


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
                        Me.mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuManageTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuUsersShowteams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuResourceSetBuilder.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuSelectResourceSet.Visible = Janus.Windows.UI.InheritableBoolean.False
                        ' No other handler here sets this item's visibility, so once it is shown
                        ' here it stays visible when the menu is later opened from another grid.
                        Me.mnuMakeSingleColumn.Visible = Janus.Windows.UI.InheritableBoolean.True
                        ContextMenuFilterPanels.Show(Me)

                End Select
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_Priorities_MouseUp")
        End Try
    End Sub

    Private Sub GridEX_Priorities_dblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_Priorities.DoubleClick

    End Sub


    ''' <summary>
    ''' Matches rules on Column2 instead of Key. After saving, the handler rebinds from the file it
    ''' has just written, so the grid shows the state that was actually saved.
    ''' </summary>
    Private Sub GridEX_Priorities_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Priorities.CellValueChanged
        Try
            If Not e.Column.ActAsSelector Then Exit Sub
            Dim bState As Boolean = False
            bState = CType(GridEX_Priorities.GetRow.IsChecked, Boolean)
            Dim sKey As String
            sKey = GridEX_Priorities.GetRow.DataRow.Key
            For Each dRow As DataRow In odsPriorities.Tables("Rules").Rows
                If dRow.Item("Column2") = sKey Then
                    dRow.Item("isEnabled") = bState
                End If
            Next
            odsPriorities.WriteXml(PreferencesCVP.xmlFileNameCalendarPriorities, System.Data.XmlWriteMode.WriteSchema)
            ' BindPriorities also replaces odsPriorities, which GetDataMembersColorRule reads.
            BindPriorities()
            If (Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift) Then
                RefreshCalendar()
            Else

                NeedToRefreshAfterSelectingMultiples = True

            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "Calendar_Priorities_CellValueChanged  ")
        End Try
    End Sub


    Private Sub GridEX_Priorities_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Priorities.FormattingRow

    End Sub

    ''' <summary>
    ''' Same checkbox setup as the resources grid, applied to the priority wrappers built in
    ''' BindPriorities.
    ''' </summary>
    Private Sub GridEX_Priorities_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Priorities.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition), GridEXFormatCondition).Enabled
                e.Row.Cells(0).CellDisplayType = Janus.Windows.GridEX.ColumnType.CheckBox
                e.Row.Cells(0).Image = IIf(e.Row.IsChecked, ImageListTrueFalsePrefs.Images("true"), ImageListTrueFalsePrefs.Images("false"))
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_Priorities_LoadingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the resources binding, rows are wrapped in table order and then sorted as objects by
    ''' their SortID between indices 0 and Count - 1.
    ''' </summary>
    Friend Sub BindPriorities()

        Try
            odsPriorities = Activities.LoadCalendarPrioritiesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarPriorities)

            Dim mySemaphore As ArrayList
            mySemaphore = New ArrayList()
            For Each dr As DataRow In odsPriorities.Tables("Rules").Rows
                mySemaphore.Add(GridExFunctions.GridExBase(GridEX_Priorities, dr, 0, "Column2", Nothing))
            Next

            Arrays.SortObjectCol(mySemaphore, 0, mySemaphore.Count - 1, "SortID")

            GridEX_Priorities.SetDataBinding(mySemaphore, "")
        Catch ex As Exception
            Utilities.LogError.Write(ex, "BindPrioritiesCalendar")
        End Try

    End Sub
#End Region

#Region " Events "
    ''' <summary>
    ''' The handlers in this region have no Handles clause, and their bodies are empty apart from
    ''' LoadingRow.
    ''' </summary>
    Public Sub GridEX_Events_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_Events_MouseUp")
        End Try
    End Sub

    Private Sub GridEX_Events_dblClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub GridEX_Events_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try



        Catch ex As Exception
            Utilities.LogError.Write(ex, "Calendar_Types_CellValueChanged : ")
        End Try
    End Sub


    Private Sub GridEX_Events_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
    End Sub

    ''' <summary>
    ''' Sets only the checked state, without the checkbox display type and image that the other
    ''' grids apply.
    ''' </summary>
    Private Sub GridEX_Events_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition), GridEXFormatCondition).Enabled


            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_Events_LoadingRow : ")
        End Try
    End Sub
    Public Sub BindEventsCalendar()
        Try



        Catch ex As Exception
            Utilities.LogError.Write(ex, "BindEventsCalendar")
        End Try
    End Sub

#End Region

#Region " Types "

    ''' <summary>
    ''' Same menu setup as the priorities grid, tagged for the activity-types grid, with the team
    ''' and resource-set items hidden.
    ''' </summary>
    Public Sub GridEX_Types_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Types.MouseUp
        Try
            If e.Button = MouseButtons.Right Then
                Select Case GridEX_Types.HitTest(e.X, e.Y)
                    Case GridArea.Outside
                    Case Else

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
                        mnuActivityManager.ImageIndex = 105

                        mnuActivityManager.Text = "Manage Activity Types..."
                        mnuActivityManager.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        Me.mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuManageTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuUsersShowteams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuResourceSetBuilder.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuSelectResourceSet.Visible = Janus.Windows.UI.InheritableBoolean.False
                        ContextMenuFilterPanels.Show(Me)
                End Select
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_Types_MouseUp")
        End Try
    End Sub

    Private Sub GridEX_Types_dblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_Types.DoubleClick

    End Sub


    ''' <summary>
    ''' Matches rules on Column2 against the wrapper key converted to a string, saves the file, then
    ''' rebinds so the grid reflects the saved file.
    ''' </summary>
    Private Sub GridEX_Types_CellValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Types.CellValueChanged
        Try
            If e.Column.ActAsSelector = True Then
                Dim bState As Boolean = False
                bState = CType(GridEX_Types.GetRow.IsChecked, Boolean)
                Dim sKey As String = CStr(GridEX_Types.GetRow.DataRow.Key)
                For Each dRow As DataRow In odsTypes.Tables("Rules").Rows
                    If dRow.Item("Column2") = sKey Then
                        dRow.Item("isEnabled") = bState
                    End If
                Next
                odsTypes.WriteXml(PreferencesCVP.xmlFileNameCalendarTypes, System.Data.XmlWriteMode.WriteSchema)
                BindTypes()
                ' Same rule as the other grids: only Ctrl alone or Shift alone defers the refresh.
                If Control.ModifierKeys <> Keys.Control And Control.ModifierKeys <> Keys.Shift Then
                    RefreshCalendar()
                Else

                    NeedToRefreshAfterSelectingMultiples = True

                End If

            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "Calendar_Types_CellValueChanged : ")
        End Try
    End Sub


    Private Sub GridEX_Types_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Types.FormattingRow


    End Sub

    ''' <summary>
    ''' Same checkbox setup as the resources grid, applied to the type wrappers built in BindTypes.
    ''' </summary>
    Private Sub GridEX_Types_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Types.LoadingRow
        Try
            If e.Row.RowType = RowType.Record Then
                e.Row.IsChecked = CType(CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition), GridEXFormatCondition).Enabled
                e.Row.Cells(0).CellDisplayType = Janus.Windows.GridEX.ColumnType.CheckBox
                e.Row.Cells(0).Image = IIf(e.Row.IsChecked, ImageListTrueFalsePrefs.Images("true"), ImageListTrueFalsePrefs.Images("false"))

            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_Types_LoadingRow : ")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads odsTypes through LoadActivityTypesFromXML, passing True as its extra argument. It
    ''' then wraps the rows, sorts them by SortID and binds them, following the same pattern as
    ''' BindPriorities.
    ''' </summary>
    Friend Sub BindTypes()

        Try
            odsTypes = Activities.LoadActivityTypesFromXML(HostFramework, PreferencesCVP.xmlFileNameCalendarTypes, True)

            Dim mySemaphore As ArrayList
            mySemaphore = New ArrayList()

            For Each dRow As DataRow In odsTypes.Tables("Rules").Rows
                mySemaphore.Add(GridExFunctions.GridExBase(GridEX_Types, dRow, 0, "Column2", Nothing))
            Next

            Arrays.SortObjectCol(mySemaphore, 0, mySemaphore.Count - 1, "SortID")
            GridEX_Types.SetDataBinding(mySemaphore, "")

        Catch ex As Exception
            Utilities.LogError.Write(ex, "BindTypes")
        End Try


    End Sub
#End Region

#Region "Users"
#Region "Team"


    ''' <summary>
    ''' For the users grid, builds a team submenu from the framework's teams before applying the
    ''' shared menu setup; this is the only handler here that shows the manage-teams item.
    ''' </summary>
    Public Sub GridEX_AvailUsers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEx_Users.MouseUp
        Try
            If e.Button = MouseButtons.Right Then
                Select Case GridEx_Users.HitTest(e.X, e.Y)
                    Case GridArea.Outside

                    Case Else
                        mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.True
                        ' With no teams, the submenu is disabled and its command list is left as
                        ' it was.
                        If HostFramework.Teams.Teams.Length = 0 Then
                            mnuSelectTeams.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        Else

                            mnuSelectTeams.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            mnuSelectTeams.Commands.Clear()
                            For Each oTeam As Act.Framework.Teams.Team In HostFramework.Teams.Teams

                                Dim mnuTeam As New Janus.Windows.UI.CommandBars.UICommand(BaseTeamCommand)
                                ' The caption shows the roster size. For example, a team "Sales"
                                ' with 3 members appears as "Sales (3)".
                                mnuTeam.Text = oTeam.Name + " (" + oTeam.Roster.Length.ToString + ")"
                                mnuTeam.TagString = oTeam.Description
                                ' The team ID is kept in Tag for BaseTeamsCommand_Click, and the
                                ' description is kept in TagString.
                                mnuTeam.Tag = oTeam.ID
                                Me.mnuSelectTeams.Commands.Add(mnuTeam)
                                AddHandler mnuTeam.Click, AddressOf BaseTeamsCommand_Click
                            Next
                        End If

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
                        Me.mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.True
                        Me.mnuManageTeams.Visible = Janus.Windows.UI.InheritableBoolean.True

                        Me.mnuUsersShowteams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuResourceSetBuilder.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnuSelectResourceSet.Visible = Janus.Windows.UI.InheritableBoolean.False
                        ContextMenuFilterPanels.Show(Me)

                End Select
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "GridEX_AvailUsers_MouseUp")
        End Try
    End Sub
    Private Sub GridEX_AvailUsers_dblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEx_Users.DoubleClick

    End Sub


#End Region
#End Region

End Class
