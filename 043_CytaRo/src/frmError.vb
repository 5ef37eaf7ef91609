''' <summary>
''' Error dialog that reports the user's choice through returnValue, which a caller reads after the
''' form closes: Close leaves an empty string, the debug button "BREAK" and send-email "EMAIL". Copy
''' puts TextBox1's text on the clipboard, and Exit ends the process without returning.
''' </summary>
Public Class frmError

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' The debug button appears, with the second tab selected, only if this file exists on
        ' disk.
        If System.IO.File.Exists("c:\GallanexDebug.txt") Then
            uiBtnDebug.Visible = True
            TabControl1.SelectedTab = TabPage2
        End If
    End Sub

    Private _returnValue As String
    Public Property returnValue() As String
        Get
            returnValue = _returnValue
        End Get
        Set(ByVal Value As String)
            _returnValue = Value
        End Set
    End Property

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        Me.returnValue = ""
        Me.Close()
    End Sub

    Private Sub uiBtnBreak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDebug.Click
        Me.returnValue = "BREAK"
        Me.Close()
    End Sub

    Private Sub UiCopyToClipBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton2.Click
        System.Windows.Forms.Clipboard.SetDataObject(Me.TextBox1.Text)
        System.Windows.Forms.MessageBox.Show("Message is now on your clipboard. You can paste it into any document.", "Gallanex Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub uiBtnSendEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSendEmail.Click
        returnValue = "EMAIL"
        Me.Close()
    End Sub

    Private Sub uiBtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnExit.Click
        ' Kill ends the process at once, so no closing events run and the caller never gets a
        ' returnValue.
        System.Diagnostics.Process.GetCurrentProcess.Kill()
    End Sub
End Class
