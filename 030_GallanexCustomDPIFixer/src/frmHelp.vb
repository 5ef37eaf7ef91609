''' <summary>
''' The help of the About box's Help button: what the three font settings of DPI Fixer change.
''' </summary>
Public Class frmHelp
    Inherits System.Windows.Forms.Form

    Private ReadOnly txtHelp As New TextBox
    Private ReadOnly btnClose As New Button

    Public Sub New()
        Me.Text = "Help - " & AssemblyInfo.Product
        Me.Size = New Size(460, 300)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MinimizeBox = False
        Me.MaximizeBox = False

        txtHelp.Multiline = True
        txtHelp.ReadOnly = True
        txtHelp.ScrollBars = ScrollBars.Vertical
        txtHelp.Dock = DockStyle.Fill
        txtHelp.Text = String.Join(Environment.NewLine & Environment.NewLine, New String() {
            AssemblyInfo.Product & " sets the fonts of ACT! screens when the system font size is larger than 100%.",
            "Layout font: the font of the detail view layouts (contacts, companies, groups, opportunities).",
            "Toolbar font: the font of the navigation bar and the toolbars.",
            "Tab Page font: the font of the tabs under a layout.",
            "Tick a setting and choose its font with the ... button. Some changes take effect only after ACT! is restarted."})

        btnClose.Text = "&Close"
        btnClose.DialogResult = DialogResult.OK
        btnClose.Dock = DockStyle.Bottom
        Me.AcceptButton = btnClose
        Me.CancelButton = btnClose

        Me.Controls.Add(txtHelp)
        Me.Controls.Add(btnClose)
    End Sub

End Class
