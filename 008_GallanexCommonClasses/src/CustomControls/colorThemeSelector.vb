''' <summary>
''' The colour theme picker of the navigation panels (the radius lookup's Theme tab): a switch that turns the
''' theme on and a row of colour swatches. Picking a swatch makes it the theme's back colour, with black or
''' white (whichever reads on it) as the text and list colours, and raises ThemeColorChanged; so does turning
''' the switch. Written from its callers (usrNavLookupRadius): no folder holds it.
''' </summary>
Public Class colorThemeSelector
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub ThemeColorChangedEventHandler(ByVal sender As Object)
    Public Event ThemeColorChanged As ThemeColorChangedEventHandler

    Private ReadOnly chkThemeStatus As New CheckBox
    Private ReadOnly pnlSwatches As New FlowLayoutPanel
    Private ReadOnly Palette As Color() = {Color.White, Color.FromArgb(240, 240, 240), Color.FromArgb(200, 216, 235), Color.FromArgb(221, 235, 247),
        Color.FromArgb(226, 239, 218), Color.FromArgb(255, 242, 204), Color.FromArgb(252, 228, 214), Color.FromArgb(68, 84, 106),
        Color.FromArgb(47, 85, 151), Color.FromArgb(56, 87, 35), Color.FromArgb(191, 143, 0), Color.FromArgb(64, 64, 64), Color.Black}

    Public Property SelectedBackColor As Color
    Public Property SelectedForeColor As Color
    Public Property SelectedListForeColor As Color

    Public Sub New()
        chkThemeStatus.Text = "Use a colour theme"
        chkThemeStatus.Dock = DockStyle.Top
        pnlSwatches.Dock = DockStyle.Fill
        For Each Swatch As Color In Palette
            Dim btn As New Button
            btn.Size = New Size(28, 28)
            btn.FlatStyle = FlatStyle.Flat
            btn.BackColor = Swatch
            btn.Tag = Swatch
            AddHandler btn.Click, AddressOf Swatch_Click
            pnlSwatches.Controls.Add(btn)
        Next
        Me.Controls.Add(pnlSwatches)
        Me.Controls.Add(chkThemeStatus)
        AddHandler chkThemeStatus.Click, AddressOf ThemeStatus_Click
    End Sub

    ''' <summary>Whether the theme is on (the switch), as the caller's settings say.</summary>
    Public Sub SetThemeStatus(ByVal ThemeOn As Boolean)
        chkThemeStatus.Checked = ThemeOn
    End Sub

    ''' <summary>Draws the picker in the panel's colours.</summary>
    Public Sub SetPanelColor(ByVal BackColor As Color, ByVal ForeColor As Color)
        Me.BackColor = BackColor
        pnlSwatches.BackColor = BackColor
        chkThemeStatus.BackColor = BackColor
        chkThemeStatus.ForeColor = ForeColor
    End Sub

    Private Sub Swatch_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim Back As Color = CType(CType(sender, Control).Tag, Color)
        SelectedBackColor = Back
        SelectedForeColor = If(Back.GetBrightness() < 0.5F, Color.White, Color.Black)
        SelectedListForeColor = SelectedForeColor
        RaiseEvent ThemeColorChanged(Me)
    End Sub

    Private Sub ThemeStatus_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ThemeColorChanged(Me)
    End Sub

End Class
