''' <summary>
''' Shows the invitation status of one activity in a grid, filled by the shared PopulateGrid routine
''' from the host application, framework, activity and the show-all-users checkbox. The constructor
''' fills the grid once, and each change of the checkbox refills it with the same stored inputs.
''' </summary>
Public Class frmInvitationStatus
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    Private Property Activity As Act.Framework.Activities.Activity


    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity)
        MyBase.New()
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' The checkbox handler reads these fields, so they must hold the constructor's values for
        ' every later refill.
        Me.Activity = Activity

        Gallanex.Common.Classes.usrAppointmentInvitationStatus.PopulateGrid(HostApplication, HostFramework, Activity, chkShowAllUsers.Checked, UsrInvitationStatus1)

    End Sub

    Private Sub chkShowAllUsers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowAllUsers.CheckedChanged
        ' The grid is rebuilt with the checkbox's new state.
        Gallanex.Common.Classes.usrAppointmentInvitationStatus.PopulateGrid(HostApplication, HostFramework, Activity, chkShowAllUsers.Checked, UsrInvitationStatus1)
    End Sub

End Class
