' Fills an appointment's invitation grid. It loads every instance of the activity by its GUID and
' turns each instance's accessor into a row carrying a status word, skipping accessors whose ID
' matches a resource key. When asked, it also appends every framework user not already among the
' instances. PopulateGrid is Shared and binds the table to the GridEx of the control it is given.
' The LoadingRow handler then maps each status word to an image key, so the words written in
' PopulateGrid must match the handler's Case labels.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.ActivityAttachments
Imports Act.Framework.Accounts
Imports Act.Framework.History
Imports Act.Framework.Report
Imports Act.Framework.ActivityAccessors
Imports Act.Framework.ActivityResources
Imports Act.Framework.Users
Imports Act.UI
Imports Act.Framework.Asynchronous
Imports Gallanex.Common.Utilities

Public Class usrAppointmentInvitationStatus

    ''' <summary>
    ''' Populates the Grid
    ''' </summary>
    Public Shared Sub PopulateGrid(ByVal HostApplication As ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Activity, ByVal lShowAllUses As Boolean, ByVal usrAppointmentInvitationStatus As usrAppointmentInvitationStatus)



        Dim ActList As ActivityList = Nothing

        ActList = Activities.GetActivityListByGuid(HostFramework, Activity.ActivityId, FirstInstanceRestriction.AllInstances)

        '' create a data table and add rows. 
        Dim dt As New System.Data.DataTable("UserTable")
        ' Column order must match the argument order of every dt.Rows.Add call below: selected,
        ' icon, status, name, id.
        dt.Columns.Add("isSelected", GetType(Boolean))
        dt.Columns.Add("InvitationStatusIcon", GetType(Integer))
        dt.Columns.Add("InvitationStatus", GetType(String))
        dt.Columns.Add("DisplayName", GetType(String))
        dt.Columns.Add("ID", GetType(Guid))


        ' Start with users in the accessors list 
        For Each item As Activity In ActList
            Dim icon As String = String.Empty
            Dim lAdd As Boolean = True

            ' Statuses other than these four leave icon empty, so the row shows no status and
            ' later gets no image.
            Select Case item.InvitationStatus

                Case ActivityInvitationStatus.Accepted
                    icon = "Accepted"
                Case ActivityInvitationStatus.Declined
                    icon = "Declined"
                Case ActivityInvitationStatus.Deleted
                    icon = "Deleted"
                Case ActivityInvitationStatus.Tentative
                    icon = "Tentative"

            End Select

            'Now check if the user is already in the Resources List

            For Each ar As ActivityResource In Activity.Resources
                ' IDs are compared as strings; one matching resource key is enough to drop the
                ' row.
                If ar.Key.ToString = item.AccessorId.ToString Then lAdd = False
            Next

            If lAdd Then
                ' The person the appointment is scheduled for, matched by name, gets an unticked
                ' row; every other listed accessor is ticked.
                If Activity.ScheduledFor = item.AccessorName Then
                    ' The icon column is left as Nothing because the picture is applied through
                    ' ImageKey in the row-loading handler.
                    dt.Rows.Add(False, Nothing, icon, item.AccessorName, item.AccessorId)
                Else
                    dt.Rows.Add(True, Nothing, icon, item.AccessorName, item.AccessorId)
                End If
            End If

        Next


        ' Get all users. 
        If lShowAllUses = True Then
            Dim uStaff As User() = HostFramework.Users.Users
            Dim lloop As Integer = 1

            For Each us As User In uStaff

                '' Check the user is not in the list 
                Dim lFound As Boolean = False
                For Each item As Activity In ActList
                    ' A user counts as present if any instance names them as accessor, even when
                    ' that row was skipped above for matching a resource.
                    If us.ID.ToString = item.AccessorId.ToString Then lFound = True

                Next

                If lFound = False Then ' Add User to the list. 
                    ' Extra users are added unticked with a blank status, so no image is assigned
                    ' to them.
                    dt.Rows.Add(False, Nothing, "", us.DisplayName, us.ID)

                End If
            Next
        End If

        ' An empty data member binds the table itself as the grid's source.
        usrAppointmentInvitationStatus.GridEx.SetDataBinding(dt, "")

    End Sub

    Private Sub GridEX_Users_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEx.LoadingRow
        ' Only record rows are styled; header and group rows are skipped.
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            ' For example, a row whose status text is "Declined" gets the "Red" image.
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
