''' <summary>
''' Error dialog that copies the RichTextBox1 text to the clipboard and toggles between a collapsed
''' 500x200 view and an expanded 800x700 view that shows the copy button.
''' </summary>
Public Class frmError

    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCopy.Click


        Clipboard.SetDataObject(RichTextBox1.Text)
        MessageBox.Show("Message is now on your clipboard. You can paste it into any document.", "Gallanex Error", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnViewLog.Click
        ' Only an exact height of 200 counts as collapsed, so any other height, such as after a
        ' manual resize, collapses the form.
        If Me.Size.Height = 200 Then
            uibtnViewLog.Text = "View Log <"
            Me.Size = New Size(800, 700)
            uiBtnCopy.Visible = True
        Else
            uibtnViewLog.Text = "View Log >"
            Me.Size = New Size(500, 200)
            uiBtnCopy.Visible = False
        End If

    End Sub
End Class
