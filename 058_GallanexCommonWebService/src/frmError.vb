''' <summary>
''' Error dialog that reports the user's choice through returnValue. The close button sets an empty
''' string and the break button sets "BREAK" before Close, so callers read the value after the form
''' shuts. One button enlarges the form to 350 high and then disables itself, and another copies
''' TextBox1's text to the clipboard.
''' </summary>
Friend Class frmError

    Private _returnValue As String

    Public Property returnValue() As Object
        Get
            Return _returnValue
        End Get
        Set(ByVal Value As Object)
            _returnValue = CStr(Value)
        End Set
    End Property

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        returnValue = ""
        Close()
    End Sub

    Private Sub uiBtnBreak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnBreak.Click
        returnValue = "BREAK"
        Close()
    End Sub

    Private Sub UiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton1.Click
        Me.Height = 350
        UiButton1.Enabled = False
    End Sub

    Private Sub UiCopyToClipBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton2.Click
        System.Windows.Forms.Clipboard.SetDataObject(TextBox1.Text)
    End Sub

End Class
