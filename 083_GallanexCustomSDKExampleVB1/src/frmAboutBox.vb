' Fills the About dialog from the SDKExample.AssemblyInfo values when the form loads, and closes
' the dialog when OK is clicked.
Imports Gallanex.Common.Classes

Public NotInheritable Class frmAboutBox

    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If any step throws, the rest of the assignments are skipped, so labels set earlier show
        ' the new text and later ones keep their designer text.
        Try
            'Fix the application title based on the action of VS 
            If SDKExample.AssemblyInfo.Title <> "" Then
                Me.Text = String.Format("About {0}", SDKExample.AssemblyInfo.Title)
            Else
                ' An empty title falls back to the assembly name for the window caption.
                Me.Text = String.Format("About {0}", SDKExample.AssemblyInfo.AsmName)
            End If
            Me.lblTitle.Text = SDKExample.AssemblyInfo.Product
            Me.lblVersion.Text = String.Format("Version {0}", SDKExample.AssemblyInfo.Version.ToString)
            Me.lblCopyright.Text = String.Format("Copyright {0}", SDKExample.AssemblyInfo.Copyright.ToString)
            Me.lblCompany.Text = String.Format("Created by: {0}", SDKExample.AssemblyInfo.Company.ToString)
            Me.TextBoxDescription.Text = SDKExample.AssemblyInfo.Description
        Catch ex As Exception
            ' The handler name is logged with the exception to identify where it came from.
            Gallanex.Common.Utilities.LogError.Write(ex, "frmAboutBox:Load")
        End Try
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
