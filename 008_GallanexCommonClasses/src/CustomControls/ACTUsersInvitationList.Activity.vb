Imports Gallanex.Common.Utilities

Namespace CustomControls

    ''' <summary>
    ''' 006's members of the invitation list that this copy lacks and frmActivityInvite uses: the
    ''' list shown for a given activity or activity template, outside the activity edit form.
    ''' </summary>
    Partial Public Class ACTUsersInvitationList

        Private _activity As Act.Framework.Activities.Activity
        Private _activityTemplate As Act.Framework.Activities.ActivityTemplate

        Public Property Activity() As Act.Framework.Activities.Activity
            Get
                Return Me._activity
            End Get
            Set(ByVal value As Act.Framework.Activities.Activity)
                Me._activity = value
            End Set
        End Property

        Public Property ActivityTemplate() As Act.Framework.Activities.ActivityTemplate
            Get
                Return Me._activityTemplate
            End Get
            Set(ByVal value As Act.Framework.Activities.ActivityTemplate)
                Me._activityTemplate = value
            End Set
        End Property

        ''' <summary>
        ''' Attendees come from Activity first, then ActivityTemplate; with neither, the current
        ''' record of the binding source is shown. The attendees are split into users and contacts,
        ''' and the grid is filled.
        ''' </summary>
        Public Sub RefreshUI()
            If Activity Is Nothing AndAlso ActivityTemplate Is Nothing Then
                RefreshUI(Nothing)
                Return
            End If
            Try
                If Not Activity Is Nothing Then
                    AttachedContactAndUserList = Activities.GetContacts(HostFramework, Activity)
                Else
                    AttachedContactAndUserList = Activities.GetContacts(HostFramework, ActivityTemplate)
                End If

                AttachedUserList = Users.GetUserListRemoveContacts(HostApplication, HostFramework, AttachedContactAndUserList)
                AttachedContactList = Contacts.GetContactListRemoveUsers(HostFramework, AttachedContactAndUserList)

                If Not Activity Is Nothing Then
                    usrAppointmentInvitationStatus.PopulateGrid(HostApplication, HostFramework, Activity, CBool(ShowAllUsers), CType(Me, usrAppointmentInvitationStatus))
                ElseIf Not ActivityTemplate Is Nothing Then
                    usrAppointmentInvitationStatus.PopulateGrid(HostApplication, HostFramework, ActivityTemplate, CBool(ShowAllUsers), CType(Me, usrAppointmentInvitationStatus))
                End If
            Catch ex As Exception
                LogError.Write(ex, "ACTUsersInvitationList:RefreshUI")
            End Try
        End Sub

    End Class

End Namespace
