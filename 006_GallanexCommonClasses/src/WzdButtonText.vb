' A dialog that edits the caption and image of one button, showing the result live on the preview
' button uiBtnDesign. The constructor that runs picks the target, either a ButtonGallanex or a
' DevExpress DropDownButton, and fills the text box and preview from it. Only the DropDownButton
' path shows the width and height spinners, whose handlers resize the preview. Typing, picking an
' image or removing it changes just the preview, and ButtonOK_Click writes only the text back to
' whichever target was given.
Imports Gallanex.Common.Utilities

Public Class WzdButtonText
    ''' <summary>
    ''' Exactly one of Control and btn is set, by whichever constructor ran, and ButtonOK_Click
    ''' writes to whichever is not Nothing.
    ''' </summary>
    Dim Control As CustomControls.ButtonGallanex = Nothing
    Dim btn As DevExpress.XtraEditors.DropDownButton = Nothing
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework

    Public Sub New(ByVal cControl As CustomControls.ButtonGallanex, ByVal HostFramework As Act.Framework.ActFramework)
        InitializeComponent()
        Control = cControl
        Me.HostFramework = HostFramework
        ' The marker text "_blank" is shown as an empty box, so a ButtonText of "_blank" puts ""
        ' in both the text box and the preview.
        txtButtonText.Text = CStr(IIf(Control.ButtonText = "_blank", "", Control.ButtonText))
        Me.uiBtnDesign.ImageOptions.Image = Control.Image
        Me.uiBtnDesign.Text = txtButtonText.Text
    End Sub
    Public Sub New(ByVal btnExpress As DevExpress.XtraEditors.DropDownButton, ByVal HostFramework As Act.Framework.ActFramework)
        InitializeComponent()
        btn = btnExpress
        Me.HostFramework = HostFramework
        txtButtonText.Text = CStr(IIf(btn.Text = "_blank", "", btn.Text))
        Me.uiBtnDesign.ImageOptions.Image = btn.Image
        Me.uiBtnDesign.Text = txtButtonText.Text

        'if the caller is designer
        lblWidth.Visible = True
        lblHeight.Visible = True
        numWidth.Visible = True
        numHeight.Visible = True

        ' Assigning the spinner values also fires their ValueChanged handlers, which resize the
        ' preview again; any exception, such as a value the spinners reject, stops the remaining
        ' steps silently.
        Try

            Me.uiBtnDesign.Size = btn.Size
            numWidth.Value = btn.Width
            numHeight.Value = btn.Height

        Catch ex As Exception

        End Try


    End Sub
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Try
            If Not Control Is Nothing Then Control.Text = txtButtonText.Text
            If Not btn Is Nothing Then CType(btn, DevExpress.XtraEditors.DropDownButton).Text = txtButtonText.Text
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub uiBtnGetImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage.Click
        Try
            Dim strInitPath As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewIcons\"
            Dim dlg As New OpenFileDialog
            dlg.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
            dlg.InitialDirectory = strInitPath
            dlg.Title = "Impact Suite"

            If dlg.ShowDialog = DialogResult.OK Then
                ' The bytes are copied into a MemoryStream so the image does not depend on the
                ' FileStream, which the Using block closes.
                Using fs As IO.FileStream = New IO.FileStream(dlg.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                    Dim ms As New IO.MemoryStream()
                    fs.CopyTo(ms)
                    ms.Position = 0
                    uiBtnDesign.ImageOptions.Image = Image.FromStream(ms)
                End Using
            End If
        Catch ex As Exception
            ' Failures such as an unreadable file or non-image content are logged instead of
            ' shown.
            LogError.Write(ex, "uiBtnGetImage_Click")
        End Try
    End Sub


    Private Sub IButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageRemove.Click
        uiBtnDesign.ImageOptions.Image = Nothing
    End Sub

    Private Sub txtButtonText_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtButtonText.KeyUp
        ' The cast assumes this handler is only attached to a TextBoxRounded.
        Dim ckntl As CustomControls.TextBoxRounded = CType(sender, CustomControls.TextBoxRounded)
        uiBtnDesign.Text = ckntl.Text
    End Sub

    Private Sub uiBtnDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDesign.Click
        MessageBox.Show("Thank you!", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub numHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numHeight.ValueChanged
        ' Convert.ToInt32 rounds half to even, so 40.5 becomes 40 and 41.5 becomes 42.
        Me.uiBtnDesign.Height = Convert.ToInt32(numHeight.Value)
    End Sub

    Private Sub numWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numWidth.ValueChanged
        Me.uiBtnDesign.Width = Convert.ToInt32(numWidth.Value)
    End Sub
End Class
