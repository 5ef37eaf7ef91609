''' <summary>
''' Shows an error dialog and reports the user's choice to its caller through returnValue: empty
''' from the close button, "BREAK" from the debug button and "EMAIL" from the send button. The debug
''' button is shown, and the second tab preselected, only when a marker file exists on the C: drive.
''' </summary>
Public Class frmError
	Private _returnValue As String

	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		If IO.File.Exists("c:\GallanexDebug.txt") Then
			uiBtnDebug.Visible = True
			TabControl1.SelectedTab = TabPage2
		End If

	End Sub
	Public Property returnValue() As String
		Get
			Return _returnValue
		End Get
		Set(ByVal Value As String)
			_returnValue = Value
		End Set
	End Property


	Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        returnValue = ""
        Me.Close()
    End Sub

	Private Sub uiBtnBreak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDebug.Click
        returnValue = "BREAK"
        Me.Close()

    End Sub


    Private Sub UiCopyToClipBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton2.Click

        ' Leaves returnValue unchanged and keeps the form open, so the text can be copied before
        ' any closing choice.
        System.Windows.Forms.Clipboard.SetDataObject(TextBox1.Text)
        MessageBox.Show("Message is now on your clipboard. You can paste it into any document.", "Gallanex Error", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub uiBtnSendEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSendEmail.Click
        returnValue = "EMAIL"
        Me.Close()
    End Sub

	Private Sub uiBtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnExit.Click
		' Ends the process at once without closing the form, so no returnValue reaches the caller.
		Process.GetCurrentProcess.Kill()
	End Sub
End Class
