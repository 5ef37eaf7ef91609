' Shows the invitation status of one activity. The constructor stores the host application,
' framework and activity, then fills the grid once. Each toggle of chkShowAllUsers refills it from
' the same stored values plus the new checkbox state.
Imports Gallanex.Common.Classes

Public Class frmInvitationStatus
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework

    Dim _Activity As Act.Framework.Activities.Activity
    Private Property Activity() As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal value As Act.Framework.Activities.Activity)
            _Activity = value
        End Set
    End Property

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity)

        ' This call is required by the designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' The activity has to be stored before the PopulateGrid call below, which reads it back
        ' through the property.
        Me.Activity = Activity

        usrAppointmentInvitationStatus.PopulateGrid(Me.HostApplication, Me.HostFramework, Me.Activity, chkShowAllUsers.Checked, UsrInvitationStatus1)
    End Sub


    Private Sub chkShowAllUsers_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShowAllUsers.CheckedChanged
        usrAppointmentInvitationStatus.PopulateGrid(HostApplication, HostFramework, Activity, chkShowAllUsers.Checked, UsrInvitationStatus1)

    End Sub
End Class
