Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.UI
Public Class frmLoginSimple

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        PasswordTextBox.TextBox1.PasswordChar = ChrW(9679)
        PasswordTextBox.TextBox1.ForeColor = Color.Orange
        ' Mask both inner editors, so the password stays hidden whichever one the control shows.
        PasswordTextBox.TextEdit1.Properties.PasswordChar = ChrW(9679)
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, _
                         ByVal e As System.EventArgs) Handles OK.Click
        ' Closing keeps the DialogResult the designer sets on this button.
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

End Class
