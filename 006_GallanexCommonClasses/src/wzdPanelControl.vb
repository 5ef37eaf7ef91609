' Edits a PanelGallanex's look in a dialog with a live preview. The constructor passes the source
' panel to PopulateUI, which fills the choice lists and copies the panel's style, colors, border
' sizes, header and footer onto the PanelGallanex1 preview and onto the matching editors. After
' that, each editor's change handler writes its value straight to the preview, and the dock
' buttons move and resize it. None of the shown code writes back to the source panel. A
' LineGallanex source hides most editors and shows the preview as a thin line.
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.UI
Imports System.Drawing.Drawing2D

Public Class wzdPanelControl
    Inherits CustomControls.FormGallanex

    Private HostFramework As ActFramework
    Private Entityname As String


    ''' <summary>
    ''' The panel must not be Nothing. If it is, reading panel.ImpactBorderStyle inside PopulateUI
    ''' throws and the exception is logged. The three choice lists are already filled by then, but
    ''' every other editor keeps its designer default.
    ''' </summary>
    Public Sub New(ByVal panel As CustomControls.PanelGallanex)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        PopulateUI(panel)

    End Sub

    ''' <summary>
    ''' Fills the editors from panel and copies its settings onto the PanelGallanex1 preview. Many
    ''' assignments here raise the editors' change handlers, which also write to the preview. Any
    ''' exception is logged, and every step after the failing one is skipped.
    ''' </summary>
    Private Sub PopulateUI(ByVal panel As PanelGallanex)
        Try
            cboStyle.Properties.Items.Clear()
            ' The style list holds the enum members themselves, so cboStyle_SelectedIndexChanged
            ' can turn SelectedItem back into a number with CInt.
            cboStyle.Properties.Items.Add(ImpactBorderStyle.Classic)
            cboStyle.Properties.Items.Add(ImpactBorderStyle.Colorfull)
            cboStyle.Properties.Items.Add(ImpactBorderStyle.Rounded)
            cboStyle.Properties.Items.Add(ImpactBorderStyle.Underline)
            cboStyle.Properties.Items.Add(ImpactBorderStyle.NoBorder)

            cboAlignmentHeader.Properties.Items.Clear()
            cboAlignmentHeader.Properties.Items.Add("Left")
            cboAlignmentHeader.Properties.Items.Add("Center")
            cboAlignmentHeader.Properties.Items.Add("Right")

            cboAlignmentFooter.Properties.Items.Clear()
            cboAlignmentFooter.Properties.Items.Add("Left")
            cboAlignmentFooter.Properties.Items.Add("Center")
            cboAlignmentFooter.Properties.Items.Add("Right")

            cboStyle.SelectedItem = panel.ImpactBorderStyle
            ' When the selection changes, cboStyle_SelectedIndexChanged has already copied the
            ' style onto the preview, so this reads the new value. A style whose numeric value is
            ' 0 disables both the header and footer panels.
            pnlHeader.Enabled = PanelGallanex1.ImpactBorderStyle <> 0
            pnlFooter.Enabled = PanelGallanex1.ImpactBorderStyle <> 0

            edtBackColor.Color = panel.BackGroundColor
            edtBorderColor.Color = panel.BorderColor
            ' The NumericUpDown keeps its default range of 0 to 100, and its maximum is raised to
            ' a larger BorderSize or CornerDiameter. A value below 0 throws here, and the rest of
            ' PopulateUI is skipped.
            numBorderWidth.Maximum = System.Math.Max(numBorderWidth.Maximum, Convert.ToDecimal(panel.BorderSize))
            numCornerDiameter.Maximum = System.Math.Max(numCornerDiameter.Maximum, Convert.ToDecimal(panel.CornerDiameter))
            numBorderWidth.Value = Convert.ToDecimal(panel.BorderSize)
            numCornerDiameter.Value = Convert.ToDecimal(panel.CornerDiameter)

            PanelGallanex1.HeaderVisible = panel.HeaderVisible
            chkSHowHeader.Checked = panel.HeaderVisible
            PanelGallanex1.HeaderText = panel.HeaderText
            txtheadertext.Text = panel.HeaderText
            PanelGallanex1.HeaderFont = panel.HeaderFont
            PanelGallanex1.HeaderTextAlign = panel.HeaderTextAlign
            cboAlignmentHeader.SelectedItem = panel.HeaderTextAlign
            ' Header alignments map only from the bottom row of ContentAlignment: BottomLeft,
            ' BottomCenter and BottomRight give indices 0, 1 and 2. Any other value, such as
            ' MiddleLeft, falls to Center. When that changes the index, the alignment handler also
            ' sets the preview's header label to BottomCenter.
            Select Case panel.HeaderTextAlign
                Case ContentAlignment.BottomLeft
                    cboAlignmentHeader.SelectedIndex = 0
                    txtheadertext.TextAlign = HorizontalAlignment.Left
                Case ContentAlignment.BottomCenter
                    cboAlignmentHeader.SelectedIndex = 1
                    txtheadertext.TextAlign = HorizontalAlignment.Center
                Case ContentAlignment.BottomRight
                    cboAlignmentHeader.SelectedIndex = 2
                    txtheadertext.TextAlign = HorizontalAlignment.Right
                Case Else
                    cboAlignmentHeader.SelectedIndex = 1
                    txtheadertext.TextAlign = HorizontalAlignment.Center
            End Select

            PanelGallanex1.HeaderBackColor = panel.HeaderBackColor
            edtHeaderColor.Color = panel.HeaderBackColor

            ' These four lines repeat what the checkbox handler does. CheckedChanged fires only
            ' when the value actually changes, so without them the editors could stay out of step
            ' when Checked already matched panel.HeaderVisible.
            txtheadertext.Enabled = chkSHowHeader.Checked
            btnFontHeader.Enabled = chkSHowHeader.Checked
            cboAlignmentHeader.Enabled = chkSHowHeader.Checked
            edtHeaderColor.Enabled = chkSHowHeader.Checked

            PanelGallanex1.FooterVisible = panel.FooterVisible
            chkSHowFooter.Checked = panel.FooterVisible

            PanelGallanex1.FooterText = panel.FooterText
            txtfootertext.Text = panel.FooterText
            PanelGallanex1.FooterFont = panel.FooterFont

            PanelGallanex1.FooterTextAlign = panel.FooterTextAlign
            cboAlignmentFooter.SelectedItem = panel.FooterTextAlign
            ' The footer uses the middle row of ContentAlignment: MiddleLeft, MiddleCenter and
            ' MiddleRight give indices 0, 1 and 2. Any other value, including the header's
            ' bottom-row values, selects Center.
            Select Case panel.FooterTextAlign
                Case ContentAlignment.MiddleLeft
                    cboAlignmentFooter.SelectedIndex = 0
                    txtfootertext.TextAlign = HorizontalAlignment.Left
                Case ContentAlignment.MiddleCenter
                    cboAlignmentFooter.SelectedIndex = 1
                    txtfootertext.TextAlign = HorizontalAlignment.Center
                Case ContentAlignment.MiddleRight
                    cboAlignmentFooter.SelectedIndex = 2
                    txtfootertext.TextAlign = HorizontalAlignment.Right
                Case Else
                    cboAlignmentFooter.SelectedIndex = 1
                    txtfootertext.TextAlign = HorizontalAlignment.Center
            End Select
            PanelGallanex1.FooterBackColor = panel.FooterBackColor
            edtFooterColor.Color = panel.FooterBackColor

            ' These lines are repeated for the same reason as the header's: chkSHowFooter raises
            ' no event if its value does not change.
            txtfootertext.Enabled = chkSHowFooter.Checked
            btnFontFooter.Enabled = chkSHowFooter.Checked
            cboAlignmentFooter.Enabled = chkSHowFooter.Checked
            edtFooterColor.Enabled = chkSHowFooter.Checked

            ' The button caption is the font name and its point size. For example, Arial at 9
            ' points reads "Arial, 9", and a size of 8.25 shows its decimals.
            btnFontHeader.Text = PanelGallanex1.HeaderFont.Name & ", " & PanelGallanex1.HeaderFont.Size.ToString
            btnFontFooter.Text = PanelGallanex1.FooterFont.Name & ", " & PanelGallanex1.FooterFont.Size.ToString
            ' The check compares the type's full name as text, so it matches only types whose name
            ' contains that string. A subclass under another name gets the full panel editor.
            If panel.GetType.ToString.Contains("Common.Classes.CustomControls.LineGallanex") = True Then
                ' The line preview is 400 by 2 pixels with its top at 200. The dock buttons,
                ' header and footer panels, style list, background color editor and width editor
                ' are all hidden, leaving border color (relabelled "Line Color:") as the line's
                ' color.
                PanelGallanex1.Size = New System.Drawing.Size(400, 2)
                PanelGallanex1.Top = 200
                Panel2.Visible = False
                btnDockTop.Visible = False
                btnDockLeft.Visible = False
                btnDockFill.Visible = False
                btnDockRight.Visible = False
                btnDockBottom.Visible = False
                btnDockNone.Visible = False
                pnlHeader.Visible = False
                pnlFooter.Visible = False
                CheckBox1.Visible = False
                cboStyle.Visible = False

                Label4.Text = "Line Color:"
                edtBorderColor.Size = New System.Drawing.Size(153, 23)
                edtBackColor.Visible = False

                numBorderWidth.Visible = False
                Label3.Visible = False
                Label7.Visible = False
                Label5.Visible = False
                Label9.Visible = False


                Me.Text = "Line Properties"
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "PopulateUI")
        End Try
    End Sub

    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFontHeader.Click
        Try
            ' The dialog opens on the preview's current header font and replaces it only on OK.
            ' The caption is refreshed afterwards either way, so after Cancel it still shows the
            ' unchanged font.
            Using fondialog As New FontDialog
                fondialog.ShowColor = True
                fondialog.Font = PanelGallanex1.HeaderFont
                If fondialog.ShowDialog() = DialogResult.OK Then
                    PanelGallanex1.HeaderFont = fondialog.Font
                End If
            End Using
            btnFontHeader.Text = PanelGallanex1.HeaderFont.Name & ", " & PanelGallanex1.HeaderFont.Size.ToString
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each color editor's change handler copies its color straight to the matching preview
    ''' property, so the preview changes as soon as a new color is picked.
    ''' </summary>
    Private Sub edtHeaderColor_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edtHeaderColor.EditValueChanged
        PanelGallanex1.HeaderBackColor = edtHeaderColor.Color
    End Sub

    Private Sub edtBackColor_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edtBackColor.EditValueChanged
        PanelGallanex1.BackGroundColor = edtBackColor.Color
    End Sub

    ''' <summary>
    ''' Toggles header visibility on the preview and enables or disables the same four header
    ''' editors that PopulateUI sets, so they always follow the checkbox.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSHowHeader.CheckedChanged
        PanelGallanex1.HeaderVisible = chkSHowHeader.Checked
        txtheadertext.Enabled = chkSHowHeader.Checked
        btnFontHeader.Enabled = chkSHowHeader.Checked
        cboAlignmentHeader.Enabled = chkSHowHeader.Checked
        edtHeaderColor.Enabled = chkSHowHeader.Checked
    End Sub

    ''' <summary>
    ''' The header text is copied on every key release, so the preview follows typing one key at a
    ''' time.
    ''' </summary>
    Private Sub txtheadertex_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtheadertext.KeyUp
        PanelGallanex1.HeaderText = txtheadertext.Text
    End Sub

    Private Sub txtfootertext_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtfootertext.KeyUp
        PanelGallanex1.FooterText = txtfootertext.Text
    End Sub

    ''' <summary>
    ''' This writes the preview's header label alignment directly rather than HeaderTextAlign. Index
    ''' -1, meaning nothing is selected, takes the Else branch and gives BottomCenter.
    ''' </summary>
    Private Sub cboALignment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAlignmentHeader.SelectedIndexChanged
        Select Case cboAlignmentHeader.SelectedIndex
            Case 0
                PanelGallanex1.lblHeaderText.TextAlign = ContentAlignment.BottomLeft
                txtheadertext.TextAlign = HorizontalAlignment.Left
            Case 1
                PanelGallanex1.lblHeaderText.TextAlign = ContentAlignment.BottomCenter
                txtheadertext.TextAlign = HorizontalAlignment.Center
            Case 2
                PanelGallanex1.lblHeaderText.TextAlign = ContentAlignment.BottomRight
                txtheadertext.TextAlign = HorizontalAlignment.Right
            Case Else
                PanelGallanex1.lblHeaderText.TextAlign = ContentAlignment.BottomCenter
                txtheadertext.TextAlign = HorizontalAlignment.Center
        End Select
    End Sub

    Private Sub cboStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStyle.SelectedIndexChanged
        ' CInt of an enum item gives its numeric value. If SelectedItem is Nothing, CInt returns
        ' 0, which sets style 0 and disables the header and footer panels.
        PanelGallanex1.ImpactBorderStyle = CInt(cboStyle.SelectedItem)
        pnlHeader.Enabled = PanelGallanex1.ImpactBorderStyle <> 0
        pnlFooter.Enabled = PanelGallanex1.ImpactBorderStyle <> 0
    End Sub

    Private Sub numBorderWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numBorderWidth.ValueChanged
        ' The decimal spin value is narrowed to Int16 for BorderSize. With the default zero
        ' decimal places it is already a whole number.
        PanelGallanex1.BorderSize = Convert.ToInt16(numBorderWidth.Value)
    End Sub

    Private Sub numCornerDiameter_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numCornerDiameter.ValueChanged
        PanelGallanex1.CornerDiameter = Convert.ToInt16(numCornerDiameter.Value)
    End Sub

    ''' <summary>
    ''' Mirrors the header checkbox: it sets footer visibility on the preview and enables or
    ''' disables the four footer editors in step with it.
    ''' </summary>
    Private Sub chkSHowFooter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSHowFooter.CheckedChanged
        PanelGallanex1.FooterVisible = chkSHowFooter.Checked
        txtfootertext.Enabled = chkSHowFooter.Checked
        btnFontFooter.Enabled = chkSHowFooter.Checked
        cboAlignmentFooter.Enabled = chkSHowFooter.Checked
        edtFooterColor.Enabled = chkSHowFooter.Checked
    End Sub

    ''' <summary>
    ''' Works like the header font button but on FooterFont. The dialog starts from the preview's
    ''' current footer font, and the caption is rebuilt in the same "name, size" form.
    ''' </summary>
    Private Sub btnFontFooter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFontFooter.Click
        Try
            Using fondialog As New FontDialog
                fondialog.ShowColor = True
                fondialog.Font = PanelGallanex1.FooterFont
                If fondialog.ShowDialog() = DialogResult.OK Then
                    PanelGallanex1.FooterFont = fondialog.Font
                End If
            End Using
            btnFontFooter.Text = PanelGallanex1.FooterFont.Name & ", " & PanelGallanex1.FooterFont.Size.ToString
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps indices 0, 1 and 2 to MiddleLeft, MiddleCenter and MiddleRight on the preview's footer
    ''' label, and aligns the text box to match. No selection falls back to MiddleCenter.
    ''' </summary>
    Private Sub cboAlignmentFooter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAlignmentFooter.SelectedIndexChanged
        Select Case cboAlignmentFooter.SelectedIndex
            Case 0
                PanelGallanex1.lblFooterText.TextAlign = ContentAlignment.MiddleLeft
                txtfootertext.TextAlign = HorizontalAlignment.Left
            Case 1
                PanelGallanex1.lblFooterText.TextAlign = ContentAlignment.MiddleCenter
                txtfootertext.TextAlign = HorizontalAlignment.Center
            Case 2
                PanelGallanex1.lblFooterText.TextAlign = ContentAlignment.MiddleRight
                txtfootertext.TextAlign = HorizontalAlignment.Right
            Case Else
                PanelGallanex1.lblFooterText.TextAlign = ContentAlignment.MiddleCenter
                txtfootertext.TextAlign = HorizontalAlignment.Center
        End Select
    End Sub

    Private Sub edtFooterColor_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edtFooterColor.EditValueChanged
        PanelGallanex1.FooterBackColor = edtFooterColor.Color
    End Sub

    Private Sub edtBorderColor_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edtBorderColor.EditValueChanged
        PanelGallanex1.BorderColor = edtBorderColor.Color
    End Sub


    ''Poziciono panel
    Private Sub SetButtonDockOff()
        ' Every dock button is reset to white so that only the one just clicked keeps the
        ' ControlLight highlight.
        btnDockTop.Appearance.BackColor = Color.White
        btnDockLeft.Appearance.BackColor = Color.White
        btnDockFill.Appearance.BackColor = Color.White
        btnDockRight.Appearance.BackColor = Color.White
        btnDockBottom.Appearance.BackColor = Color.White
        btnDockNone.Appearance.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Each dock handler follows the same order: clear all highlights, dock and size the preview,
    ''' highlight its own button, then move focus to the preview. With Top or Bottom docking only
    ''' the 200 height survives, because the width stretches to the container.
    ''' </summary>
    Private Sub btnDockTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockTop.Click
        SetButtonDockOff()
        PanelGallanex1.Size = New Size(200, 200)
        PanelGallanex1.Dock = DockStyle.Top
        btnDockTop.Appearance.BackColor = SystemColors.ControlLight
        PanelGallanex1.Select()
    End Sub

    Private Sub btnDockLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockLeft.Click
        SetButtonDockOff()
        ' With Left or Right docking only the 200 width survives, because the height stretches to
        ' fill the container.
        PanelGallanex1.Dock = DockStyle.Left
        PanelGallanex1.Size = New Size(200, 200)
        btnDockLeft.Appearance.BackColor = SystemColors.ControlLight
        PanelGallanex1.Select()
    End Sub

    Private Sub btnDockFill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockFill.Click
        SetButtonDockOff()
        ' Fill ignores both dimensions. The size set here only matters if the preview is later
        ' undocked by something other than the None button, which sets its own size.
        PanelGallanex1.Dock = DockStyle.Fill
        PanelGallanex1.Size = New Size(200, 200)
        btnDockFill.Appearance.BackColor = SystemColors.ControlLight
        PanelGallanex1.Select()
    End Sub

    Private Sub btnDockRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockRight.Click
        SetButtonDockOff()
        PanelGallanex1.Dock = DockStyle.Right
        PanelGallanex1.Size = New Size(200, 200)
        btnDockRight.Appearance.BackColor = SystemColors.ControlLight
        PanelGallanex1.Select()
    End Sub

    Private Sub btnDockBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockBottom.Click
        SetButtonDockOff()
        PanelGallanex1.Dock = DockStyle.Bottom
        PanelGallanex1.Size = New Size(200, 200)
        btnDockBottom.Appearance.BackColor = SystemColors.ControlLight
        PanelGallanex1.Select()
    End Sub

    Private Sub btnDockNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockNone.Click
        SetButtonDockOff()
        PanelGallanex1.Dock = DockStyle.None
        ' Undocking restores a floating 400 by 400 preview, larger than the 200 by 200 used with
        ' the docked styles.
        PanelGallanex1.Size = New Size(400, 400)
        btnDockNone.Appearance.BackColor = SystemColors.ControlLight
        PanelGallanex1.Select()
    End Sub


    Dim _tempBorderWidth As Integer = 1
    Dim _tempCornerDiameter As Integer = 12

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

    End Sub
End Class
