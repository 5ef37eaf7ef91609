''' <summary>
''' Shows HTML in an editor control, trimmed to the part between its body tags, with editable
''' subject and recipient fields, and sends the edited HTML as a test email.
''' </summary>
Public Class frmHTMLPreview

    Public Sub New(ByVal FileContent As String, ByVal SubjectLine As String, ByVal testEmail As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        HtmlEditControl1.LicenceActivationKey = "YOUR-LICENCE-ACTIVATION-KEY"
        HtmlEditControl1.LicenceKey = "YOUR-LICENCE-KEY"

        ' Only a bare "<body>" tag matches; a body tag with attributes makes the whole text load
        ' unchanged.
        If FileContent.IndexOf("<body>", StringComparison.OrdinalIgnoreCase) >= 0 Then
            Dim StartPoint As Integer = FileContent.IndexOf("<body>", StringComparison.OrdinalIgnoreCase)
            Dim EndPoint As Integer = FileContent.IndexOf("</body>", StringComparison.OrdinalIgnoreCase)
            If EndPoint < 0 Then EndPoint = FileContent.Length
            ' For "<html><body>Hi</body>", StartPoint is 6 and EndPoint is 14, so Substring(12, 2)
            ' gives "Hi".
            HtmlEditControl1.DocumentHTML = FileContent.Substring(StartPoint + 6, EndPoint - StartPoint - 6)
        Else
            HtmlEditControl1.DocumentHTML = FileContent
        End If

        txtEmailSubject.Text = SubjectLine
        txtTestEmail.Text = testEmail

    End Sub

    Private Sub uiBtnTestEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTestEmail.Click

        ' The control's current HTML is sent, so any edits made in the preview go out.
        Email.SendEmailviaOutLook(txtTestEmail.Text, HtmlEditControl1.DocumentHTML, txtEmailSubject.Text, False, False, False, Nothing, True)

    End Sub

End Class
