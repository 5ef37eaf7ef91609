' Fills this control's GridEx with one row per invitee of an appointment and, when asked, one row
' for every other user, then sets status icons as the rows load. PopulateGrid fetches all
' instances sharing the activity's GUID and turns each instance's invitation status into text. It
' then binds a DataTable whose column names the grid reads. The LoadingRow handler maps that same
' text to an image key, so the status strings in both methods must stay identical.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.ActivityResources
Imports Act.Framework.ActivityAccessors
Imports Act.UI
Imports Act.Framework.Accessors
Imports Act.Framework.Users
Imports System.Data
Public Class usrAppointmentInvitationStatus


    ''' <summary>
    ''' The method is Shared, so the control to fill is passed in as the last argument.
    ''' </summary>
    Public Shared Sub PopulateGrid(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity, ByVal lShowAllUses As Boolean, ByVal usrAppointmentInvitationStatus As usrAppointmentInvitationStatus)
        Dim ActList As Act.Framework.Activities.ActivityList = Nothing
        Dim strStatus As String

        ' Each returned instance supplies the accessor id, name and invitation status used to
        ' build one row.
        ActList = Activities.GetActivityListByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.AllInstances)

        Dim dtHosts As New DataTable("UserTable")
        dtHosts.Columns.Add("isSelected", GetType(Boolean))
        ' This column is left Nothing in every row, and the icon is chosen at display time from
        ' InvitationStatus.
        dtHosts.Columns.Add("InvitationStatusIcon", GetType(Integer))
        dtHosts.Columns.Add("InvitationStatus", GetType(String))
        dtHosts.Columns.Add("DisplayName", GetType(String))
        dtHosts.Columns.Add("ID", GetType(Guid))

        For Each lActivity As Act.Framework.Activities.Activity In ActList

            strStatus = String.Empty
            ' Statuses other than these four leave the text empty, which later produces no icon.
            Select Case lActivity.InvitationStatus
                Case Act.Framework.Activities.ActivityInvitationStatus.Accepted
                    strStatus = "Accepted"
                Case Act.Framework.Activities.ActivityInvitationStatus.Declined
                    strStatus = "Declined"
                Case Act.Framework.Activities.ActivityInvitationStatus.Deleted
                    strStatus = "Deleted"
                Case Act.Framework.Activities.ActivityInvitationStatus.TentativelyAccepted
                    strStatus = "Tentative"
            End Select


            Dim blnAdd As Boolean = True
            Dim ActivityResource As Act.Framework.ActivityResources.ActivityResource
            For Each ActivityResource In Activity.Resources
                ' An instance is skipped when its accessor id matches a key in the original
                ' activity's Resources. The ids are compared as strings.
                If ActivityResource.Key.ToString = lActivity.AccessorId.ToString Then
                    blnAdd = False
                End If
            Next

            If blnAdd Then
                ' The accessor whose name equals ScheduledFor starts unticked, and every other
                ' invitee starts ticked.
                If Activity.ScheduledFor = lActivity.AccessorName Then
                    dtHosts.Rows.Add(New Object() {False, Nothing, strStatus, lActivity.AccessorName, lActivity.AccessorId})
                Else
                    dtHosts.Rows.Add(New Object() {True, Nothing, strStatus, lActivity.AccessorName, lActivity.AccessorId})
                End If
            End If

        Next

        ' Adds each user who has no instance in ActList, unticked and with an empty status. The
        ' check scans all of ActList once per user.
        If lShowAllUses Then
            Dim Users() As User
            Users = HostFramework.Users.Users
            Dim intRowits As Integer = 1

            For Each objUser As User In Users
                Dim blnFound As Boolean = False
                For Each lActivity As Act.Framework.Activities.Activity In ActList
                    If objUser.ID.ToString = lActivity.AccessorId.ToString Then
                        blnFound = True
                    End If
                Next
                If Not blnFound Then
                    dtHosts.Rows.Add(New Object() {False, Nothing, "", objUser.DisplayName, objUser.ID})
                End If

            Next

        End If

        ' An empty data member binds the table itself.
        usrAppointmentInvitationStatus.GridEx.SetDataBinding(dtHosts, "")

    End Sub


    Private Sub GridEX_Users_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEx.LoadingRow
        ' Only record rows carry these cells, so other row types are left unchanged.
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then

            ' The match uses the exact text written by PopulateGrid, so an empty status sets no
            ' image key.
            Select Case e.Row.Cells("InvitationStatus").Text
                Case "Accepted"
                    e.Row.Cells("InvitationStatusIcon").ImageKey = "Green"
                Case "Declined"
                    e.Row.Cells("InvitationStatusIcon").ImageKey = "Red"
                Case "Deleted"
                    e.Row.Cells("InvitationStatusIcon").ImageKey = "RedFlag"
                Case "Tentative"
                    e.Row.Cells("InvitationStatusIcon").ImageKey = "Yellow"
            End Select
        End If
    End Sub

End Class
