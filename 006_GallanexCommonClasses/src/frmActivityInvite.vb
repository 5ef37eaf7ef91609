' Sets up a form around an invitation list control for either an existing activity or an activity
' template: each constructor passes the host application, framework and the activity or template
' to that control, then refreshes it. Only the activity constructor also fills the combo box with
' the framework's users and preselects the activity's organizer. GetOrganizeUserId later reads
' back the ID of whichever user is selected there.
Imports Act.UI

Public Class frmActivityInvite


    Public Function GetOrganizeUserId() As System.Guid
        ' Requires a selected item; after the template constructor the combo box holds no users.
        Return ComboBox1.SelectedItem.Value.ID


    End Function


    Public Sub New(ByVal hostApplication As Act.UI.ActApplication, ByVal hostFramework As Act.Framework.ActFramework, ByVal activity As Act.Framework.Activities.Activity)
        MyBase.New()
        InitializeComponent()

        Me.InvitaionList1.HostApplication = hostApplication
        Me.InvitaionList1.HostFramework = hostFramework
        Me.InvitaionList1.Activity = activity

        ' Called after the host properties are set, so the refresh sees them.
        Me.InvitaionList1.RefreshUI()

        PopulateUsers(hostFramework, activity)

    End Sub

    Public Sub New(ByVal hostApplication As Act.UI.ActApplication, ByVal hostFramework As Act.Framework.ActFramework, ByVal activityTemplate As Act.Framework.Activities.ActivityTemplate)
        MyBase.New()
        InitializeComponent()

        Me.InvitaionList1.HostApplication = hostApplication
        Me.InvitaionList1.HostFramework = hostFramework
        Me.InvitaionList1.ActivityTemplate = activityTemplate

        Me.InvitaionList1.RefreshUI()

    End Sub

    Private Sub PopulateUsers(ByVal hostFramework As Act.Framework.ActFramework, ByVal activity As Act.Framework.Activities.Activity)
        Try
            Dim Users As Act.Framework.Users.User() = hostFramework.Users.Users
            For Each User As Act.Framework.Users.User In Users
                ComboBox1.Items.Add(User)
            Next

            ComboBox1.DisplayMember = "FullName"
            ComboBox1.ValueMember = "Value"

            ' Selects the first item whose user ID equals the activity's organizer; with no match
            ' the selection stays unchanged.
            For Each Item As Janus.Windows.EditControls.UIComboBoxItem In ComboBox1.Items
                If CType(Item.Value.Id, System.Guid) = activity.OrganizeUserId Then
                    ComboBox1.SelectedValue = Item.Value
                    Exit For
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


End Class
