' Shows an exception's message, type, target method and source together with the SQL statement
' being run when it occurred. The user can copy that statement, launch a diagnostic program or
' close the dialog with a Yes result.
Imports System.Windows.Forms

Public Class frmErrorACTOLEDB

	Dim ex As Exception
	''' <summary>
	''' Kept so the copy button can put the statement on the clipboard after construction.
	''' </summary>
	Dim SQLStatement As String


	''' <summary>
	''' Both arguments are needed here, because every display box is filled at construction.
	''' </summary>
	Sub New(ByVal ex As Exception, ByVal SQLStatement As String)

		' This call is required by the Windows Form Designer.
		InitializeComponent()
		' Add any initialization after the InitializeComponent() call.
		Me.ex = ex
		Me.SQLStatement = SQLStatement

		Me.txtMessage.Text = ex.Message
		Me.txtType.Text = ex.GetType.ToString
		Me.txtTarget.Text = ex.TargetSite.Name
		If ex.Source Is Nothing Then
			Me.txtSource.Text = ""
		Else
			Me.txtSource.Text = IIf(ex.Source Is Nothing, "Gallanex Computing", ex.Source)
		End If
		Me.TextBox1.Text = SQLStatement
	End Sub

	Private Sub uiBtnOption2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOption2.Click
		Try
			' Prefers the program beside the running application; otherwise the bare file name
			' goes to Process.Start.
			If IO.File.Exists(Application.StartupPath & "\ACTDiag.exe") Then
				Process.Start(Application.StartupPath & "\ACTDiag.exe")
			Else
				Process.Start("ACTDIag.exe")
			End If

		Catch ex As Exception
			MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub


	Private Sub uiBtnOption1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOption1.Click
		' A caller using ShowDialog receives Yes as the result.
		Me.DialogResult = Windows.Forms.DialogResult.Yes
		Me.Close()
	End Sub


	Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
		Me.TabControl1.SelectedTab = Me.TabPage2
	End Sub


	Private Sub uiBtnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCopy.Click
		Clipboard.SetDataObject(Me.SQLStatement)
		MessageBox.Show("Error code is now on your clipboard.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
	End Sub
End Class
