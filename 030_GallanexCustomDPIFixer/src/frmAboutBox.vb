Partial Public NotInheritable Class frmAboutBox
    Inherits System.Windows.Forms.Form
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    Private FontDPILayout As System.Drawing.Font
    Private FontDPIToolbar As System.Drawing.Font
    Private FontDPITabPage As System.Drawing.Font
    Private RestartRequired As Boolean = False
    Private Preferences As Preferences_StandAlone

    ''' <summary>
    ''' Returns the layout font held by the dialog, which becomes the dialog's pick once the user
    ''' confirms it in the font picker.
    ''' </summary>
    Public ReadOnly Property GetFontDPILayout() As System.Drawing.Font
        Get
            Return FontDPILayout
        End Get
    End Property

    Public ReadOnly Property GetFontDPIToolbar() As System.Drawing.Font
        Get
            Return FontDPIToolbar
        End Get
    End Property

    Public ReadOnly Property GetFontDPITabPage() As System.Drawing.Font
        Get
            Return FontDPITabPage
        End Get
    End Property

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal FontDPILayout As System.Drawing.Font, ByVal FontDPIToolbar As System.Drawing.Font, ByVal FontDPITabPage As System.Drawing.Font, ByVal Preferences As Preferences_StandAlone)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.FontDPILayout = FontDPILayout
        Me.FontDPIToolbar = FontDPIToolbar
        Me.FontDPITabPage = FontDPITabPage
        Me.Preferences = Preferences
        loadpreferences()
    End Sub

    Private Sub loadpreferences()
        Try
            ' A box is ticked only when the stored value is TRUE, and any other value leaves it
            ' clear. Setting Checked raises CheckedChanged only when the value actually changes;
            ' that handler then enables the matching controls and writes the value straight back.
            chkLayoutFont.Checked = CBool(IIf(Preferences.GetValue("LayoutFont.Enabled") = "TRUE", True, False))
            chkToolbarFont.Checked = CBool(IIf(Preferences.GetValue("ToolbarFont.Enabled") = "TRUE", True, False))
            chkTabPageFont.Checked = CBool(IIf(Preferences.GetValue("TabPageFont.Enabled") = "TRUE", True, False))
            ' Builds a summary such as "9 pt. Arial Bold " for a 9-point bold Arial. Each style
            ' word carries its own spaces, so a font that is both bold and italic shows two spaces
            ' between the words.
            txtFontLayout.Text = FontDPILayout.Size.ToString() + " pt. " + FontDPILayout.FontFamily.Name + IIf(FontDPILayout.Bold = True, " Bold ", "") + IIf(FontDPILayout.Italic = True, " Italic ", "") + IIf(FontDPILayout.Underline = True, " Underlined ", "")
            txtFontToolbar.Text = FontDPIToolbar.Size.ToString() + " pt. " + FontDPIToolbar.FontFamily.Name + IIf(FontDPIToolbar.Bold = True, " Bold ", "") + IIf(FontDPIToolbar.Italic = True, " Italic ", "") + IIf(FontDPIToolbar.Underline = True, " Underlined ", "")
            txtFontTabPage.Text = FontDPITabPage.Size.ToString() + " pt. " + FontDPITabPage.FontFamily.Name + IIf(FontDPITabPage.Bold = True, " Bold ", "") + IIf(FontDPITabPage.Italic = True, " Italic ", "") + IIf(FontDPITabPage.Underline = True, " Underlined ", "")
        Catch ex As Exception
            ' Any failure, such as a null font or preferences object, is reported in a message box
            ' instead of stopping construction.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' An empty title falls back to the assembly name, so the caption never reads just
            ' "About ".
            If AssemblyInfo.Title <> "" Then
                Me.Text = String.Format("About {0}", AssemblyInfo.Title)
            Else
                Me.Text = String.Format("About {0}", AssemblyInfo.AsmName)
            End If

            Me.lblTitle.Text = AssemblyInfo.Product
            Me.lblVersion.Text = String.Format("Version {0}", AssemblyInfo.Version.ToString)
            Me.lblCopyright.Text = String.Format("Copyright {0}", AssemblyInfo.Copyright.ToString)
            Me.lblCompany.Text = String.Format("Created by: {0}", AssemblyInfo.Company.ToString)
        Catch ex As Exception
            ' Rethrown so that a failure while loading the labels reaches the code that opened the
            ' form.
            Throw ex
        End Try

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Try
        Catch ex As Exception
        End Try
        ' Only a confirmed font pick sets this flag; toggling a check box does not prompt for a
        ' restart.
        If RestartRequired = True Then
            MessageBox.Show("Restart required.", "DPI Fixer", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Me.Close()
    End Sub


    Private Sub btnFontPickerLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFontPickerLayout.Click
        ' The dialog opens on the current font, and the field changes only on OK, so Cancel keeps
        ' the previous choice.
        FontDialog1.Font = FontDPILayout
        FontDialog1.ShowColor = False
        If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FontDPILayout = FontDialog1.Font
            ' Rerunning loadpreferences refreshes the three summaries. It also re-reads the check
            ' box values, which the CheckedChanged handlers have already saved, so the ticks
            ' survive.
            loadpreferences()
            RestartRequired = True
        End If
    End Sub

    Private Sub btnFontPickerToolbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFontPickerToolbar.Click
        FontDialog1.Font = FontDPIToolbar
        FontDialog1.ShowColor = False
        If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FontDPIToolbar = FontDialog1.Font
            loadpreferences()
            RestartRequired = True
        End If
    End Sub

    Private Sub btnFontPickerTabPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFontPickerTabPage.Click
        FontDialog1.Font = FontDPITabPage
        FontDialog1.ShowColor = False
        If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FontDPITabPage = FontDialog1.Font
            loadpreferences()
            RestartRequired = True
        End If
    End Sub


    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Opens the link in the system's default handler through the shell.
        System.Diagnostics.Process.Start("http://www.addonvendor.example/Download.aspx")
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.addonvendor.example")
    End Sub

    Private Sub chkTabPageFont_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTabPageFont.CheckedChanged
        txtFontTabPage.Enabled = CBool(chkTabPageFont.Checked)
        btnFontPickerTabPage.Enabled = CBool(chkTabPageFont.Checked)
        ' Each tick is stored as it is set, in the form loadpreferences reads back (True.ToString.ToUpper
        ' gives "TRUE"), so a font pick, which reruns loadpreferences, keeps it.
        Preferences.SetValue("TabPageFont.Enabled", chkTabPageFont.Checked.ToString.ToUpper)
    End Sub

    ''' <summary>
    ''' Works the same way as the tab page handler: the tick enables the toolbar font controls and
    ''' is saved as TRUE or FALSE.
    ''' </summary>
    Private Sub chkToolbarFont_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkToolbarFont.CheckedChanged
        txtFontToolbar.Enabled = CBool(chkToolbarFont.Checked)
        btnFontPickerToolbar.Enabled = CBool(chkToolbarFont.Checked)
        Preferences.SetValue("ToolbarFont.Enabled", chkToolbarFont.Checked.ToString.ToUpper)
    End Sub

    ''' <summary>
    ''' Works the same way for the layout font.
    ''' </summary>
    Private Sub chkLayoutFont_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLayoutFont.CheckedChanged
        txtFontLayout.Enabled = CBool(chkLayoutFont.Checked)
        btnFontPickerLayout.Enabled = CBool(chkLayoutFont.Checked)
        Preferences.SetValue("LayoutFont.Enabled", chkLayoutFont.Checked.ToString.ToUpper)
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The Using block disposes the help form once its modal dialog returns.
        Using frm As New frmHelp
            frm.ShowDialog()
        End Using
    End Sub
End Class
