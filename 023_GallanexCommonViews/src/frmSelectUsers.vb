''' <summary>
''' Lets the user choose which rows of a passed-in Rules table are enabled: all of them, names
''' picked from a list box, or the members of an Act team. The form keeps the caller's Rules object
''' and writes its isEnabled column directly, as the strings TRUE and FALSE. LoadListBoxOrder builds
''' the list from the table and LoadPreferences sets the radio buttons and the team combo. The combo
''' and list box handlers reset each other, and OK rewrites every flag from the final radio and list
''' state.
''' </summary>
Public Class frmSelectUsers

    Dim HostApplication As Act.UI.ActApplication
    Dim HostFramework As Act.Framework.ActFramework

    Dim dsAvailableUsers As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                   ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal dsAvailableUsers As Gallanex.Common.GridEx.Rules)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.dsAvailableUsers = dsAvailableUsers

        LoadListBoxOrder()

        LoadPreferences()

    End Sub

    Private Sub LoadPreferences()
        Try
            Me.cboTeams.DisplayMember = "Text"

            ' Starts True, so an empty table, or one with every row enabled, selects All.
            Dim isAllSelected As Boolean = True

            For Each row1 As DataRow In dsAvailableUsers.Tables("Rules").Rows

                If CBool(row1.Item("isEnabled")) = False Then
                    isAllSelected = False
                    Exit For
                End If

            Next

            Me.UiRadioAll.Checked = isAllSelected
            Me.UiRadioUser.Checked = Not isAllSelected

            Me.cboTeams.Items.Clear()
            ' The "(none)" entry is a marker that cbTeams_SelectedIndexChanged checks to skip the
            ' roster lookup. Team entries carry the team ID, which is later parsed as a Guid.
            Me.cboTeams.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("(none)", "No team selected"))

            For Each itm In Me.HostFramework.Teams.Teams
                Me.cboTeams.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(itm.ID, "Team: " & itm.Name))
            Next

            ' This raises cbTeams_SelectedIndexChanged, which sets every row to FALSE and returns
            ' at "(none)". The list box keeps its selections, and OK rebuilds the flags from them.
            Me.cboTeams.SelectedIndex = 0

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectUsers:LoadPreferences")
        End Try
    End Sub

    Private Sub LoadListBoxOrder()
        Try

            ' Detached while the list is refilled so SetSelected below doesn't run
            ' lstUsers_SelectedIndexChanged, which would reset the combo to "(none)" and clear
            ' flags just set from a roster.
            RemoveHandler Me.lstUsers.SelectedIndexChanged, AddressOf lstUsers_SelectedIndexChanged

            Me.lstUsers.Items.Clear()

            If Me.UiRadioAll.Checked Then
                Me.lstUsers.Enabled = False
                Me.cboTeams.Enabled = False
            End If

            Dim dv1 As New DataView
            dv1.Table = dsAvailableUsers.Tables.Item("Rules")
            ' Sorted by the displayed name. On OK, selections are matched back to rows by this
            ' name, not by index.
            dv1.Sort = "Column2"

            For Each dv1Row As DataRowView In dv1
                Me.lstUsers.Items.Add(dv1Row.Item("Column2"))
                If CBool(dv1Row.Item("IsEnabled")) = True Then
                    Me.lstUsers.SetSelected(Me.lstUsers.Items.Count - 1, True)
                End If
            Next

            AddHandler Me.lstUsers.SelectedIndexChanged, AddressOf lstUsers_SelectedIndexChanged

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectUsers:LoadListBoxOrder")
        End Try
    End Sub

    Private Sub UiRadioUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiRadioUser.CheckedChanged
        'enables the user list and teams if selected user is checked, disables them otherwise
        Me.lstUsers.Enabled = Me.UiRadioUser.Checked
        Me.cboTeams.Enabled = Me.UiRadioUser.Checked
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        'loops through the Items in the listbox and sets the "IsEnabled" flag accordingly
        Try

            ' All overrides any list selection. Otherwise every flag is cleared and only the
            ' selected names are set back, so an empty selection leaves every row FALSE.
            If Me.UiRadioAll.Checked Then
                For Each row1 As DataRow In dsAvailableUsers.Tables("Rules").Rows
                    row1.Item("isEnabled") = "TRUE"
                Next
            Else
                For Each row1 As DataRow In dsAvailableUsers.Tables("Rules").Rows
                    row1.Item("isEnabled") = "FALSE"
                Next

                For Each loginName In lstUsers.SelectedItems
                    For Each rule1 As DataRow In dsAvailableUsers.Tables("Rules").Rows
                        ' Only the first row with a matching name is enabled; a later duplicate
                        ' stays FALSE.
                        If rule1.Item("Column2") = loginName Then
                            rule1.Item("isEnabled") = "TRUE"
                            Exit For
                        End If
                    Next
                Next
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectUsers:uiBtnOK_Click")
        End Try

    End Sub

    Private Sub cbTeams_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTeams.SelectedIndexChanged

        Try
            For Each row1 As DataRow In dsAvailableUsers.Tables("Rules").Rows
                row1.Item("isEnabled") = "FALSE"
            Next

            Dim teamID As String = CType(CType(sender, ComboBox).SelectedItem, Gallanex.Common.Utilities.Objects.ObjectNamed).Value.ToString

            If teamID = "(none)" Then
                Return
            End If

            ' A value that isn't a Guid, or a failed lookup, throws and is logged below, leaving
            ' all rows FALSE.
            Dim users = Me.HostFramework.Teams.GetTeam(New Guid(teamID)).Roster

            For Each usr In users

                For Each rule1 As DataRow In dsAvailableUsers.Tables("Rules").Rows
                    ' Roster members are matched by the Key column, and members with no row are
                    ' ignored.
                    If rule1.Item("Key").ToString() = usr.ID.ToString Then
                        rule1.Item("isEnabled") = "TRUE"
                        Exit For
                    End If
                Next

            Next

            LoadListBoxOrder()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSelectUsers:cbTeams_SelectedIndexChanged")
        End Try

    End Sub

    Private Sub lstUsers_SelectedIndexChanged(sender As Object, e As EventArgs)
        'make teams definition default to none
        If cboTeams.Items.Count <> 0 Then
            ' A manual pick in the list drops the team choice. If a team was selected, this clears
            ' the flags through the combo handler, and OK rebuilds them.
            cboTeams.SelectedIndex = 0
        End If

    End Sub
End Class
