' Shows the invitation status of one activity and lets the user send an email to the current
' contact. The constructor stores the host application, framework and activity before the first
' grid fill. The show-all-users checkbox handler then refills the grid from those same stored
' fields, using the checkbox's new state.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.UI


Public Class frmInvitationStatus
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    Private Property Activity As Act.Framework.Activities.Activity
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Activity = Activity
        ' The first fill uses the checkbox state set by InitializeComponent, and it also hands
        ' UsrInvitationStatus1 to PopulateGrid.
        usrAppointmentInvitationStatus.PopulateGrid(Me.HostApplication, Me.HostFramework, Me.Activity, chkShowAllUsers.Checked, UsrInvitationStatus1)

    End Sub


    Private Sub chkShowAllUsers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowAllUsers.CheckedChanged

        usrAppointmentInvitationStatus.PopulateGrid(Me.HostApplication, Me.HostFramework, Me.Activity, chkShowAllUsers.Checked, UsrInvitationStatus1)

    End Sub

    Private Sub uibtnSendEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnSendEmail.Click
        Me.HostApplication.UICorrespondenceManager.SendEmail(HostApplication.ApplicationState.CurrentContact, "MessageBody")
    End Sub
End Class
