Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data

Imports Gallanex.Common.Wizards
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Database
Imports Gallanex.Common.Installation

Imports Act.Framework.Events
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Act.Framework.Activities

''' <summary>
''' Lists the user's open meeting invitations. The three response buttons apply to every selected
''' row, and a click on the ISCLEARED column header clears the activity in the current row.
''' </summary>
Public Class usrGridEXInvitations

    Inherits System.Windows.Forms.UserControl

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private UsrViewTaskList As UsrViewTaskList

    ''' <summary>
    ''' The task list supplies the edit form types, the view mode and the refresh used after each
    ''' change.
    ''' </summary>
    Friend Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal UsrViewTaskList As UsrViewTaskList)

        ' This call is required by the Win Form Designer.
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.UsrViewTaskList = UsrViewTaskList

    End Sub

    Private Sub GridEX_Invitations_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Invitations.MouseDown

        Try


            ' Only a click on a column header does anything here. Clicks on cells fall through.
            If GridEX_Invitations.HitTest(e.X, e.Y) = GridArea.ColumnHeader Then

                Dim gridColumn As GridEXColumn = GridEX_Invitations.ColumnFromPoint(e.X, e.Y)

                ' The DataMember is upper-cased, so the match ignores case.
                If gridColumn.DataMember.ToUpper = "ISCLEARED" Then

                    ' A header click has no row under the pointer, so the grid's current row is
                    ' used instead.
                    Dim row = sender.GetRow(sender.row)

                    Dim clickedActivity = CType((row.DataRow).item("ACTActivity"), Act.Framework.Activities.Activity)
                    Dim activityEditStyle = GetEditStyle(UsrViewTaskList.odsTypesEditForms, clickedActivity.TypeName)

                    ' In the activity panel and master activity panel modes, all tabs are shown
                    ' whatever the activity type's configured edit style is.
                    If (UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.ActivityPanel) _
                     Or (UsrViewTaskList.EntityViewMode = GallanexEnumorators.EntityViewMode.MasterActivityPanel) Then
                        activityEditStyle = EditStyle.AllTabs
                    End If

                    ' The task list refreshes only when the clear dialog returns OK. Cancelling
                    ' leaves it as it was.
                    If ClearActivity(HostApplication, HostFramework, clickedActivity, HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(clickedActivity.AccessorActivityId), activityEditStyle) = Windows.Forms.DialogResult.OK Then
                        UsrViewTaskList.RefreshTaskListPlus()
                    End If

                End If

            End If

        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_Invitations_MouseDown")

        End Try

    End Sub

    ''' <summary>
    ''' While the left button is held, rows the pointer passes over are added to the selection.
    ''' </summary>
    Private Sub GridEX_Invitations_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Invitations.MouseMove

        If GridEX_Invitations.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection Then

            If e.Button = Windows.Forms.MouseButtons.Left Then

                Dim grid As Janus.Windows.GridEX.GridEX = CType(sender, Janus.Windows.GridEX.GridEX)
                Dim rowIndex As Integer = grid.RowPositionFromPoint(e.X, e.Y)

                ' Negative positions (no row) are skipped.
                If rowIndex >= 0 Then

                    Dim canSelect As Boolean = True
                    For Each item As GridEXSelectedItem In GridEX_Invitations.SelectedItems
                        ' Rows that are already selected are not added a second time.
                        If item.Position = rowIndex Then canSelect = False
                    Next

                    ' Rows are added only once more than one row is selected. A drag that starts
                    ' from a single row adds nothing here.
                    If canSelect And GridEX_Invitations.SelectedItems.Count > 1 Then
                        GridEX_Invitations.SelectedItems.Add(rowIndex)
                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' The response buttons are enabled only while at least one invitation is selected.
    ''' </summary>
    Private Sub GridEX_Invitations_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Invitations.SelectionChanged
        If GridEX_Invitations.SelectedItems.Count > 0 Then
            UiBtnAccept.Enabled = True
            UiBtnTentative.Enabled = True
            UiBtnDecline.Enabled = True
        Else
            UiBtnAccept.Enabled = False
            UiBtnTentative.Enabled = False
            UiBtnDecline.Enabled = False
        End If
    End Sub

    Private Sub GridEX_Invitations_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Invitations.Leave
    End Sub

    Private Sub GridEX_Invitations_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Invitations.Enter
        ' Re-checks the selection so the buttons match the grid when focus returns.
        GridEX_Invitations_SelectionChanged(sender, e)
    End Sub

    Private Sub UiBtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnAccept.Click
        Dim NotificationMessage As String = ""

        Try

            ' With nothing selected it returns before any prompt. With two selected the prompt
            ' reads "Accept these 2 invitations?".
            Select Case GridEX_Invitations.SelectedItems.Count
                Case 0
                    Exit Sub
                Case 1
                    NotificationMessage = "Accept this invitation?"
                Case Else
                    NotificationMessage = "Accept these " & GridEX_Invitations.SelectedItems.Count.ToString & " invitations?"
            End Select

            If MessageBox.Show(NotificationMessage, "Impact - Task List Plus", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

                ' Notification stays suspended across every update and the refresh, and resumes
                ' only after the refresh.
                HostFramework.Activities.SuspendNotification()

                For Each item As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Invitations.SelectedItems

                    ' Each row is looked up again by its "ACTIVITY ActivityId" value. If nothing
                    ' is found, a warning is shown and the loop moves on to the next row.
                    Dim ActivityList = GetInvitationListByGuid(HostFramework, CType(item.GetRow.DataRow.Item("ACTIVITY ActivityId"), Guid))

                    If ActivityList.Count = 0 Then

                        MessageBox.Show("Could not find the activity." & vbCr & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    Else

                        ' Only the first match is changed. Update writes the new status back.
                        ActivityList(0).UpdateInvitationStatus(ActivityInvitationStatus.Accepted)

                        ActivityList(0).Update()

                    End If

                Next

                UsrViewTaskList.RefreshTaskListPlus()

                HostFramework.Activities.ResumeNotification()

            End If

        Catch ex As Exception

            LogError.Write(ex, "UiBtnAccept_Click")

        End Try

    End Sub

    Private Sub UiBtnTentative_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnTentative.Click
        Dim NotificationMessage As String = ""

        Try

            ' Same flow as accept, but with the tentative status.
            Select Case GridEX_Invitations.SelectedItems.Count
                Case 0
                    Exit Sub
                Case 1
                    NotificationMessage = "Mark this invitation tentative?"
                Case Else
                    NotificationMessage = "Mark these " & GridEX_Invitations.SelectedItems.Count.ToString & " invitations tentative?"
            End Select

            If MessageBox.Show(NotificationMessage, "Impact - Task List Plus", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

                HostFramework.Activities.SuspendNotification()

                For Each item As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Invitations.SelectedItems

                    Dim ActivityList = GetInvitationListByGuid(HostFramework, CType(item.GetRow.DataRow.Item("ACTIVITY ActivityId"), Guid))

                    If ActivityList.Count = 0 Then

                        MessageBox.Show("Could not find the activity." & vbCr & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    Else

                        ActivityList(0).UpdateInvitationStatus(ActivityInvitationStatus.Tentative)

                        ActivityList(0).Update()

                    End If

                Next

                UsrViewTaskList.RefreshTaskListPlus()

                HostFramework.Activities.ResumeNotification()

            End If

        Catch ex As Exception

            LogError.Write(ex, "UiBtnTentative_Click")

        End Try

    End Sub

    Private Sub UiBtnDecline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnDecline.Click
        Dim NotificationMessage As String = ""

        Try

            ' Same flow as accept, but with the declined status.
            Select Case GridEX_Invitations.SelectedItems.Count
                Case 0
                    Exit Sub
                Case 1
                    NotificationMessage = "Decline this invitation?"
                Case Else
                    NotificationMessage = "Decline these " & GridEX_Invitations.SelectedItems.Count.ToString & " invitations?"
            End Select

            If MessageBox.Show(NotificationMessage, "Impact - Task List Plus", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

                HostFramework.Activities.SuspendNotification()

                For Each item As Janus.Windows.GridEX.GridEXSelectedItem In GridEX_Invitations.SelectedItems

                    Dim ActivityList = GetInvitationListByGuid(HostFramework, CType(item.GetRow.DataRow.Item("ACTIVITY ActivityId"), Guid))

                    If ActivityList.Count = 0 Then

                        MessageBox.Show("Could not find the activity." & vbCr & "It may have been removed or cleared.", "Impact - Task List Plus", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    Else

                        ActivityList(0).UpdateInvitationStatus(ActivityInvitationStatus.Declined)

                        ActivityList(0).Update()

                    End If

                Next

                UsrViewTaskList.RefreshTaskListPlus()

                HostFramework.Activities.ResumeNotification()

            End If

        Catch ex As Exception

            LogError.Write(ex, "UiBtnDecline_Click")

        End Try

    End Sub


End Class
