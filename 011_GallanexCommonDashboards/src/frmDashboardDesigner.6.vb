' Manages the dashboard designer's user filter. A Rules table in oDSUsers holds one row per user,
' with Column2 as the name, Key, and isEnabled. That table is loaded from a shared XML file,
' matched against the framework's available users, shown as a checkable grid, and turned into a
' SQL OR clause by GetSelectedUsers. Checkbox edits, Select All, Select None and the team menu all
' change isEnabled in that table, then call BindAvailUsers to rebuild the grid and
' RefreshDashboard with the defer checkbox. BindAvailUsers rereads the file only when asked;
' otherwise it uses the rows already in memory.
Partial Public Class frmDashboardDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
#Region " Private Variables "

    'Shared Variables

#End Region

#Region " Get Users "
    ''' <summary>
    ''' Returns a fixed label when no rows or every row is enabled. Otherwise it returns a WHERE
    ''' fragment that ORs one equality per enabled user, so callers must tell the labels apart from
    ''' SQL. Returns Nothing if anything throws.
    ''' </summary>
    Private Function GetSelectedUsers() As String
        Try

            If GridEX_AvailUsersSelectedCount() = 0 Then

                Return "No Users Selected"

            ElseIf GridEX_AvailUsersSelectedCount() = oDSUsers.Tables("Rules").Rows.Count Then

                Return "All Users"

            Else

                ' The column compared depends on TableName: CONTACT_CONTACT uses RECORD_CREATOR,
                ' ACTIVITY uses ORGANIZER, and any other value uses RECORD_MANAGER. Example:
                ' TableName Activity with Ann and O'Neil enabled gives " [Activity].[ORGANIZER] =
                ' 'Ann' OR  [Activity].[ORGANIZER] = 'O''Neil'".
                Dim strSQL As String = String.Empty
                For Each dr As System.Data.DataRow In oDSUsers.Tables("Rules").Rows
                    If DirectCast(dr("isEnabled"), Boolean) Then
                        'need to get the column qualifier

                        If TableName.ToUpper = "CONTACT_CONTACT" Then
                            ' Single quotes in the name are doubled so each name stays one SQL
                            ' string literal.
                            strSQL = String.Concat(strSQL, IIf(strSQL = String.Empty, "", " OR "), " [", TableName, "].[RECORD_CREATOR] = '", dr("Column2").ToString.Replace("'", "''"), "'")

                        ElseIf TableName.ToUpper = "ACTIVITY" Then
                            strSQL = String.Concat(strSQL, IIf(strSQL = String.Empty, "", " OR "), " [", TableName, "].[ORGANIZER] = '", dr("Column2").ToString.Replace("'", "''"), "'")

                        Else ' Accounts

                            strSQL = String.Concat(strSQL, IIf(strSQL = String.Empty, "", " OR "), " [", TableName, "].[RECORD_MANAGER] = '", dr("Column2").ToString.Replace("'", "''"), "'")

                        End If

                    End If
                Next

                Return strSQL
            End If





        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetSelectedUsers")
        End Try
        ' Reached only after a logged exception.
        Return Nothing
    End Function
#End Region

#Region " Location Events"

    Private Sub cboDateFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Re-runs the dashboard with the current defer setting whenever the date field changes.
        RefreshDashboard(chkDeferUpdate.Checked)
    End Sub


#End Region

#Region " Available Users "

    ''' <summary>
    ''' Runs on mouse press, since the Handles clause is MouseDown. It prepares the shared context
    ''' menu only for right clicks outside the column header and total row; those two areas leave
    ''' the menu as it was.
    ''' </summary>
    Private Sub GridEX_AvailUsers_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_AvailUsers.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Select Case GridEX_AvailUsers.HitTest(e.X, e.Y)
                    Case Janus.Windows.GridEX.GridArea.TotalColumn

                    Case Janus.Windows.GridEX.GridArea.ColumnHeader

                    Case Else
                        ' On the Solo tier the team submenu is hidden; otherwise it is shown, but
                        ' disabled when the framework reports no teams.
                        If HostFramework.LicenseManager.ProductTier = Act.Shared.Licensing.ProductTier.Solo Then
                            mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Else
                            mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.True
                            If HostFramework.Teams.Teams.Length = 0 Then
                                mnuSelectTeams.Enabled = Janus.Windows.UI.InheritableBoolean.False
                            Else
                                mnuSelectTeams.Enabled = Janus.Windows.UI.InheritableBoolean.True
                                ' The submenu is rebuilt on every right click from the current
                                ' teams, so it is cleared first to avoid duplicates. Each command
                                ' copies BaseTeamCommand and carries the team ID in Tag for
                                ' BaseTeamsCommand_Click.
                                mnuSelectTeams.Commands.Clear()
                                For Each team As Act.Framework.Teams.Team In HostFramework.Teams.Teams
                                    Dim cmd As New Janus.Windows.UI.CommandBars.UICommand(BaseTeamCommand)
                                    cmd.Text = team.Name
                                    cmd.TagString = team.Description
                                    cmd.Tag = team.ID
                                    mnuSelectTeams.Commands.Add(cmd)
                                    AddHandler cmd.Click, AddressOf BaseTeamsCommand_Click
                                Next
                            End If
                        End If
                        mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        ' The grid name is stored in Tag on each shared selector command.
                        mnuSelectAll.Tag = "GridEX_AvailUsers"
                        mnuSelectNone.Tag = "GridEX_AvailUsers"
                        mnuSelectorRefresh.Tag = "GridEX_AvailUsers"
                End Select
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_AvailUsers_MouseUp")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the selection with the clicked team's roster: every row is disabled, then each
    ''' roster member's row, found by Key equal to the user ID, is enabled. On the Solo tier no row
    ''' changes, but the grid and dashboard are still refreshed.
    ''' </summary>
    Private Sub BaseTeamsCommand_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            If Not HostFramework.LicenseManager.ProductTier = Act.Shared.Licensing.ProductTier.Solo Then
                For Each dr As System.Data.DataRow In oDSUsers.Tables("Rules").Rows
                    dr("isEnabled") = "FALSE"
                Next
                ' The Guid stored in Tag when the menu was built identifies the team.
                Dim _roster() As Act.Framework.Users.User = HostFramework.Teams.GetTeam(CType(sender.tag, Guid)).Roster
                For i As Integer = 0 To _roster.Length - 1
                    Dim usr As Act.Framework.Users.User = _roster(i)
                    For Each dr As System.Data.DataRow In oDSUsers.Tables("Rules").Rows
                        If dr("Key").ToString = usr.ID.ToString Then
                            dr("isEnabled") = "TRUE"
                            ' Only the first row with a matching Key is enabled.
                            Exit For
                        End If
                    Next
                Next
            End If

            ' The new selection stays in oDSUsers; this handler and Select All/None do not call
            ' WriteXml, only the checkbox handler does.
            BindAvailUsers(UserFileName, False)

            RefreshDashboard(chkDeferUpdate.Checked)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BaseTeamsCommand_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Enables every row, including rows that BindAvailUsers leaves out of the grid when
    ''' cboDateUseTypes is at index 1.
    ''' </summary>
    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectAll.Click
        Try
            For Each dr As System.Data.DataRow In oDSUsers.Tables("Rules").Rows
                dr("isEnabled") = "TRUE"
            Next

            BindAvailUsers(UserFileName, False)

            RefreshDashboard(chkDeferUpdate.Checked)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "mnuSelectAll_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Disables every row, so GetSelectedUsers then returns its No Users Selected label.
    ''' </summary>
    Private Sub mnuSelectNone_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuSelectNone.Click
        Try
            For Each dr As System.Data.DataRow In oDSUsers.Tables("Rules").Rows
                dr("isEnabled") = "FALSE"
            Next

            BindAvailUsers(UserFileName, False)

            RefreshDashboard(chkDeferUpdate.Checked)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "mnuSelectNone_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Handles only the selector column. The checked row is matched to its Rules row by Column2,
    ''' updated, saved with schema to UserFileName, and the grid is then rebound from the in-memory
    ''' table.
    ''' </summary>
    Private Sub GridEX_AvailUsers_CellValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_AvailUsers.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim Result As Boolean = False
                Result = GridEX_AvailUsers.GetRow.IsChecked
                ' The bound item is the wrapper built by GridExBase; its Key is compared with
                ' Column2 below.
                Dim Key As String = CType(GridEX_AvailUsers.GetRow.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Key.ToString
                For Each dr As System.Data.DataRow In oDSUsers.Tables("Rules").Rows
                    If dr("Column2").ToString = Key Then
                        dr("isEnabled") = Result
                        Exit For
                    End If
                Next

                oDSUsers.WriteXml(UserFileName, System.Data.XmlWriteMode.WriteSchema)
                BindAvailUsers(UserFileName, False)

                RefreshDashboard(chkDeferUpdate.Checked)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_AvailUsers_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Sets each record row's checkbox from the wrapper's Enabled flag as rows load; other row
    ''' types are skipped.
    ''' </summary>
    Private Sub GridEX_AvailUsers_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_AvailUsers.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                e.Row.IsChecked = CType(e.Row.DataRow, Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_AvailUsers_LoadingRow")
        End Try

    End Sub

#Region "bind Avail Users"
    ''' <summary>
    ''' Rebuilds the grid's list from oDSUsers, first reloading and matching the shared
    ''' AvailUsers.xml when loadFromXML is True.
    ''' </summary>
    Private Sub BindAvailUsers(ByVal TypesFilename As String, ByVal loadFromXML As Boolean)
        Try


            If loadFromXML Then
                LoadXMLFile_AvailUsers(PreferencesDashboard.PreferenceFolderShared & "\AvailUsers.xml", oDSUsers)
            End If

            AryUsers = New ArrayList
            For Each dr As System.Data.DataRow In oDSUsers.Tables("Rules").Rows
                ' At index 1, only rows whose Key parses as a Guid of an existing, enabled
                ' framework user are listed. A Key that is not a Guid throws, so the grid is not
                ' rebound and the error is logged.
                If cboDateUseTypes.SelectedIndex = 1 Then
                    Dim oUser As Act.Framework.Users.User = HostFramework.Users.GetUser(New Guid(dr("Key").ToString))
                    If oUser IsNot Nothing AndAlso oUser.Status = Act.Framework.Users.Status.Enabled Then

                        AryUsers.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBase(GridEX_AvailUsers, dr, 0, "Column2", Nothing))
                    End If

                Else
                    AryUsers.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBase(GridEX_AvailUsers, dr, 0, "Column2", Nothing))
                End If

            Next

            ' Sorts on the wrapper Key over indexes 0 to Count-1; with no rows the range is 0 to
            ' -1.
            Gallanex.Common.Utilities.Arrays.SortObjectCol(AryUsers, 0, AryUsers.Count - 1, "Key")
            GridEX_AvailUsers.SetDataBinding(AryUsers, "")
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindAvailUsers")
        End Try
    End Sub

    ''' <summary>
    ''' TableName here is the XML file path and hides the form's TableName within this method. A
    ''' read error is swallowed, leaving whatever rows were read.
    ''' </summary>
    Private Sub LoadXMLFile_AvailUsers(ByVal TableName As String, ByVal ds As System.Data.DataSet)
        Try
            ds.Tables("Rules").Rows.Clear()
            If System.IO.File.Exists(TableName) Then
                Try
                    ds.ReadXml(TableName)
                Catch
                End Try
            End If
            ' When not logged on, the rows read from the file are kept unmatched and nothing is
            ' written.
            If Not HostFramework.IsLoggedOn Then Exit Sub
            'Fix up the xml
            'Apply defaults if missing
            For Each ActFWuser As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers()
                Dim Found As Boolean = False
                For Each dr As System.Data.DataRow In ds.Tables(0).Rows
                    If dr("Column2").ToString = ActFWuser.Name Then
                        ' Matching is by name; the Key is replaced with the current ContactId, and
                        ' AcceptChanges marks the row as unchanged.
                        dr("Key") = ActFWuser.ContactId
                        dr.AcceptChanges()
                        Found = True
                        Exit For
                    End If
                Next
                'if not found
                If Not Found Then
                    Dim dr As System.Data.DataRow = ds.Tables("Rules").NewRow
                    dr("Column2") = ActFWuser.Name
                    ' A newly seen user starts enabled only if the name equals the current user's
                    ' display name, so a first run with no file selects just the logged-on user.
                    dr("isEnabled") = (HostFramework.CurrentUser.DisplayName = ActFWuser.Name)
                    dr("Key") = ActFWuser.ContactId
                    ds.Tables("Rules").Rows.Add(dr)

                End If

            Next
            ' oGoodUsers collects rows whose name matches no available user. They are removed
            ' after the index loop so the indexes being walked do not shift.
            Dim oGoodUsers As New ArrayList
            ' Tables(0) and Tables("Rules") are used interchangeably, so Rules must be the first
            ' table.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1 Step 1
                Dim Found As Boolean = False

                Dim dr As System.Data.DataRow = ds.Tables(0).Rows(i)
                For Each ActFWuser As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers()
                    If dr("Column2").ToString = ActFWuser.Name Then
                        Found = True
                        Exit For
                    End If
                Next

                If Not Found Then
                    oGoodUsers.Add(ds.Tables(0).Rows(i))
                End If
            Next

            For i As Integer = 0 To oGoodUsers.Count - 1 Step 1
                ds.Tables(0).Rows.Remove(CType(oGoodUsers(i), System.Data.DataRow))
            Next

            ds.Tables(0).AcceptChanges()

            ' An empty table is not written, so an existing file keeps its old contents and the
            ' reread loads them. If no file exists, ReadXml throws and the error is logged.
            If ds.Tables("Rules").Rows.Count <> 0 Then ds.WriteXml(TableName, System.Data.XmlWriteMode.WriteSchema)
            ds.Tables("Rules").Rows.Clear()
            ds.ReadXml(TableName)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadXMLFile_Users")
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Counts enabled rows so GetSelectedUsers can detect the none and all cases. An error is
    ''' logged and returns 0, which GetSelectedUsers reports as no users selected.
    ''' </summary>
    Private Function GridEX_AvailUsersSelectedCount() As Integer
        Try
            Dim Result As Integer = 0
            For Each dr As System.Data.DataRow In oDSUsers.Tables("Rules").Rows
                If dr("isEnabled") = True Then
                    Result += 1

                End If
            Next

            Return Result
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_AvailUsersSelectedCount")
        End Try
        Return 0
    End Function
#End Region

#Region "Filter"

    Private Sub FilterApplied(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FilterApplied")
        End Try
    End Sub

    Private Sub FilterEditor1_FilterConditionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Filter edits refresh the dashboard under the same defer setting as the user and date
        ' selectors.
        RefreshDashboard(Me.chkDeferUpdate.Checked)
    End Sub
#End Region


End Class
