' Builds and binds a grid showing who an appointment's invitation went to and how each person
' answered. Both PopulateGrid overloads take the same steps, one reading an ActivityTemplate and
' one an Activity: they fetch the activity list for its ActivityId and turn each entry's
' invitation status into text. They then add one row per accessor who isn't among the given
' activity's resources, and with lShowAllUses they also add every framework user who has no entry.
' The finished table is bound to the passed control's GridEx. That grid's LoadingRow handler then
' picks an icon from each row's status text, so the strings written here and matched there must
' stay identical.
Imports Act.Framework.Activities
Imports Act.Framework


Public Class usrAppointmentInvitationStatus

    ''' <summary>
    ''' Shared, so it fills the control instance passed in rather than Me; HostApplication is never
    ''' read.
    ''' </summary>
    Public Shared Sub PopulateGrid(HostApplication As Act.UI.ActApplication, HostFramework As ActFramework, ActivityTemplate As ActivityTemplate, lShowAllUses As Boolean, usrAppointmentInvitationStatus As usrAppointmentInvitationStatus)
        Dim activityList As ActivityList = Nothing
        activityList = Activities.GetActivityListByGuid(HostFramework, ActivityTemplate.ActivityId, FirstInstanceRestriction.All)

        Dim UserTable As DataTable
        UserTable = New DataTable("UserTable")
        ' Rows.Add below fills these columns by position: selected flag, icon (left Nothing and
        ' drawn later by LoadingRow), status text, name, ID.
        UserTable.Columns.Add("isSelected", GetType(Boolean))
        UserTable.Columns.Add("InvitationStatusIcon", GetType(Integer))
        UserTable.Columns.Add("InvitationStatus", GetType(String))
        UserTable.Columns.Add("DisplayName", GetType(String))
        UserTable.Columns.Add("ID", GetType(Guid))

        For Each activityItem As Act.Framework.Activities.Activity In activityList
            ' A status outside the four cases keeps this empty, so that row shows no icon.
            Dim InvitationStatus As String = String.Empty

            Select Case activityItem.InvitationStatus
                Case ActivityInvitationStatus.Accepted
                    InvitationStatus = "Accepted"
                Case ActivityInvitationStatus.Declined
                    InvitationStatus = "Declined"
                Case ActivityInvitationStatus.Deleted
                    InvitationStatus = "Deleted"
                Case ActivityInvitationStatus.Tentative
                    InvitationStatus = "Tentative"
            End Select

            ' Accessors whose ID matches a resource key are left out. The match compares string
            ' forms, so Key and AccessorId only need to render the same text.
            Dim lAdd As Boolean = True
            For Each sc As ActivityResources.ActivityResource In ActivityTemplate.Resources
                If sc.Key.ToString = activityItem.AccessorId.ToString Then
                    lAdd = False
                End If
            Next

            If lAdd Then
                ' The accessor whose name equals ScheduledFor starts unticked and every other kept
                ' accessor starts ticked. For example, with ScheduledFor "A" and entries for A and
                ' B, A gets False and B gets True.
                If ActivityTemplate.ScheduledFor = activityItem.AccessorName Then
                    UserTable.Rows.Add(False, Nothing, InvitationStatus, activityItem.AccessorName, activityItem.AccessorId)
                Else
                    UserTable.Rows.Add(True, Nothing, InvitationStatus, activityItem.AccessorName, activityItem.AccessorId)
                End If
            End If
        Next

        ' Each user is checked against every activity entry, and users with no entry get an
        ' unticked row with empty status and so no icon. Users already skipped as resources still
        ' count as found here, so they are not re-added.
        If lShowAllUses Then
            For Each User As Act.Framework.Users.User In HostFramework.Users.Users
                Dim lFound As Boolean = False
                For Each activityItem As Act.Framework.Activities.Activity In activityList
                    If User.ID.ToString = activityItem.AccessorId.ToString Then lFound = True
                Next
                If Not lFound Then
                    UserTable.Rows.Add(False, Nothing, "", User.DisplayName, User.ID)
                End If
            Next
        End If

        ' The empty data member binds the table itself rather than a child relation.
        usrAppointmentInvitationStatus.GridEx.SetDataBinding(UserTable, "")
    End Sub

    ''' <summary>
    ''' Same flow as the template overload, but resources and ScheduledFor come from the Activity.
    ''' </summary>
    Public Shared Sub PopulateGrid(HostApplication As Act.UI.ActApplication, HostFramework As ActFramework, Activity As Activity, lShowAllUses As Boolean, usrAppointmentInvitationStatus As usrAppointmentInvitationStatus)
        Dim activityList As ActivityList = Nothing
        activityList = Activities.GetActivityListByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.All)

        Dim UserTable As DataTable
        UserTable = New DataTable("UserTable")
        UserTable.Columns.Add("isSelected", GetType(Boolean))
        UserTable.Columns.Add("InvitationStatusIcon", GetType(Integer))
        UserTable.Columns.Add("InvitationStatus", GetType(String))
        UserTable.Columns.Add("DisplayName", GetType(String))
        UserTable.Columns.Add("ID", GetType(Guid))

        For Each activityItem As Act.Framework.Activities.Activity In activityList
            Dim InvitationStatus As String = String.Empty

            Select Case activityItem.InvitationStatus
                Case ActivityInvitationStatus.Accepted
                    InvitationStatus = "Accepted"
                Case ActivityInvitationStatus.Declined
                    InvitationStatus = "Declined"
                Case ActivityInvitationStatus.Deleted
                    InvitationStatus = "Deleted"
                Case ActivityInvitationStatus.Tentative
                    InvitationStatus = "Tentative"
            End Select

            Dim lAdd As Boolean = True
            For Each sc As ActivityResources.ActivityResource In Activity.Resources
                If sc.Key.ToString = activityItem.AccessorId.ToString Then
                    lAdd = False
                End If
            Next

            If lAdd Then
                If Activity.ScheduledFor = activityItem.AccessorName Then
                    UserTable.Rows.Add(False, Nothing, InvitationStatus, activityItem.AccessorName, activityItem.AccessorId)
                Else
                    UserTable.Rows.Add(True, Nothing, InvitationStatus, activityItem.AccessorName, activityItem.AccessorId)
                End If
            End If
        Next

        If lShowAllUses Then
            For Each User As Act.Framework.Users.User In HostFramework.Users.Users
                Dim lFound As Boolean = False
                For Each activityItem As Act.Framework.Activities.Activity In activityList
                    ' A user found anywhere in the list is not added again, whether or not the
                    ' first pass kept their row.
                    If User.ID.ToString = activityItem.AccessorId.ToString Then lFound = True
                Next
                If Not lFound Then
                    UserTable.Rows.Add(False, Nothing, "", User.DisplayName, User.ID)
                End If
            Next
        End If

        usrAppointmentInvitationStatus.GridEx.SetDataBinding(UserTable, "")
    End Sub

    ''' <summary>
    ''' Called for each row as the grid loads it; only Record rows are handled, so header and group
    ''' rows keep no icon.
    ''' </summary>
    Private Sub GridEX_Users_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEx.LoadingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then

            ' The match is exact and case-sensitive on the text PopulateGrid wrote. Empty or any
            ' other text leaves the icon cell unchanged.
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
