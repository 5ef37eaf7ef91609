''' <summary>
''' Shows the add-in's assembly details and lets the user choose how the host opens at startup: with
''' no view, the last view, or a chosen view. On Load the form fills its labels from AssemblyInfo,
''' fills the view list, and reads two preference keys into the radio buttons and combo box; the OK
''' button writes both keys back and closes the form. The view-name key ends with the current
''' database name, so each database keeps its own chosen view while the startup mode is shared by
''' all of them. The Preferences object passed to the constructor must be set before Load runs,
''' since both handlers read or write through it.
''' </summary>
Public NotInheritable Class frmAboutBox

    Inherits System.Windows.Forms.Form

    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences
    Private AssemblyInfo As New AssemblyInfo

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
        ByVal HostFramework As Act.Framework.ActFramework, _
        ByVal Preferences As Preferences)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

    End Sub

    Private Sub frmAboutBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' Set the title of the form.
            If Not (AssemblyInfo.Title = "") Then
                Me.Text = String.Format("About {0}", AssemblyInfo.Title)
            Else
                Me.Text = String.Format("About {0}", AssemblyInfo.AsmName)
            End If

            ' Initialize all of the text displayed on the About Box.
            lblTitle.Text = AssemblyInfo.Product
            lblVersion.Text = String.Format("Version {0}", AssemblyInfo.Version.ToString)
            lblCopyright.Text = String.Format("Copyright {0}", AssemblyInfo.Copyright.ToString)
            lblCompany.Text = String.Format("Created by: {0}", AssemblyInfo.Company.ToString)

            ' initialize startup view combo
            cboRememberView.Items.Add("Home")
            cboRememberView.Items.Add("Calendar.Daily")
            cboRememberView.Items.Add("Calendar.Monthly")
            cboRememberView.Items.Add("Calendar.Weekly")
            cboRememberView.Items.Add("Calendar.WorkWeek")
            cboRememberView.Items.Add("Company.Detail")
            cboRememberView.Items.Add("Company.List")
            ' The combo's text is saved as shown, so picking this entry stores the "(Default)"
            ' suffix with it.
            cboRememberView.Items.Add("Contact.Detail (Default)")
            cboRememberView.Items.Add("Contact.List")
            cboRememberView.Items.Add("Dashboard")
            cboRememberView.Items.Add("Group.Detail")
            cboRememberView.Items.Add("Group.List")
            cboRememberView.Items.Add("Opportunity")
            cboRememberView.Items.Add("Opportunity.List")
            cboRememberView.Items.Add("Task.List")
            cboRememberView.Items.Add("Reports")

            ' get startup preference
            Dim StartupOption As String = Preferences.GetValue("StartupRememberView").ToString
            ' Any stored value other than "Last" or "Selected", including the "(none)" written by
            ' OK, selects the None option.
            If StartupOption = "Last" Then
                radStartupLast.Checked = True
            ElseIf StartupOption = "Selected" Then
                radStartupSelected.Checked = True
            Else
                radStartupNone.Checked = True
            End If
            ' For a database named Sales the key is "StartupRememberViewName.Sales"; setting Text
            ' rather than SelectedItem lets a saved name that is not in the list still appear.
            cboRememberView.Text = Preferences.GetValue("StartupRememberViewName." & HostFramework.CurrentDatabase).ToString

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' store preferences

        If radStartupLast.Checked Then
            Preferences.SetValue("StartupRememberView", "Last")
        ElseIf radStartupSelected.Checked Then
            Preferences.SetValue("StartupRememberView", "Selected")
        Else
            ' Load maps this value back to the None option through its Else branch.
            Preferences.SetValue("StartupRememberView", "(none)")
        End If
        ' The view name is saved whatever mode is chosen, so switching back to Selected later
        ' restores the earlier choice for this database.
        Preferences.SetValue("StartupRememberViewName." & HostFramework.CurrentDatabase, cboRememberView.Text)

        ' close
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Return a contact object for the User attached opened in ACT!.
        Dim myself As Act.Framework.Contacts.Contact = HostFramework.Contacts.GetMyRecord()

        ' Display a messagebox using full name property.
        MessageBox.Show("Hello yourself " & myself.FullName & "!", "MyPlugin", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub
End Class
