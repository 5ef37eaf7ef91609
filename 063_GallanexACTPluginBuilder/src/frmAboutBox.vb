''' <summary>
''' The About box that the "About Gallanex..." command and the wizard's About button open. Its
''' layout is the ACT! SDK example's about box (083).
''' </summary>
Public NotInheritable Class frmAboutBox

    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Connect.AssemblyInfo.Title <> "" Then
            Me.Text = String.Format("About {0}", Connect.AssemblyInfo.Title)
        Else
            Me.Text = String.Format("About {0}", Connect.AssemblyInfo.AsmName)
        End If
        Me.lblTitle.Text = Connect.AssemblyInfo.Product
        Me.lblVersion.Text = String.Format("Version {0}", Connect.AssemblyInfo.Version.ToString)
        Me.lblCopyright.Text = String.Format("Copyright {0}", Connect.AssemblyInfo.Copyright.ToString)
        Me.lblCompany.Text = String.Format("Created by: {0}", Connect.AssemblyInfo.Company.ToString)
        Me.TextBoxDescription.Text = Connect.AssemblyInfo.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
