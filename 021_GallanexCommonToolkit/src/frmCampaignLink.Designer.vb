<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCampaignLink
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UiComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnWP = New Janus.Windows.EditControls.UIButton()
        Me.lblDestination = New System.Windows.Forms.Label()
        Me.chkTrackPageHit = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkTrackCampaign = New System.Windows.Forms.CheckBox()
        Me.UiButton1 = New Janus.Windows.EditControls.UIButton()
        Me.txtInnerLink = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.txtWordPressSite = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.lblSIte = New System.Windows.Forms.Label()
        Me.btnWPLink = New Janus.Windows.EditControls.UIButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dddesination = New Janus.Windows.EditControls.UIComboBox()
        Me.btnWPRefresh = New Janus.Windows.EditControls.UIButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.uiBtnCancel.Location = New System.Drawing.Point(434, 12)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(105, 36)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        '
        'uiBtnWP
        '
        Me.uiBtnWP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnWP.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.uiBtnWP.Location = New System.Drawing.Point(311, 12)
        Me.uiBtnWP.Name = "uiBtnWP"
        Me.uiBtnWP.Size = New System.Drawing.Size(105, 36)
        Me.uiBtnWP.TabIndex = 0
        Me.uiBtnWP.Text = "OK"
        '
        'lblDestination
        '
        Me.lblDestination.AutoSize = True
        Me.lblDestination.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDestination.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.lblDestination.Location = New System.Drawing.Point(15, 131)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(102, 16)
        Me.lblDestination.TabIndex = 3
        Me.lblDestination.Text = "Destination Page"
        '
        'chkTrackPageHit
        '
        Me.chkTrackPageHit.AutoSize = True
        Me.chkTrackPageHit.Checked = True
        Me.chkTrackPageHit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTrackPageHit.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.chkTrackPageHit.Location = New System.Drawing.Point(264, 161)
        Me.chkTrackPageHit.Name = "chkTrackPageHit"
        Me.chkTrackPageHit.Size = New System.Drawing.Size(115, 20)
        Me.chkTrackPageHit.TabIndex = 7
        Me.chkTrackPageHit.Text = "Track Page Hits"
        Me.chkTrackPageHit.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Gray
        Me.Label1.Location = New System.Drawing.Point(129, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(193, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Text to Display in the email body"
        '
        'chkTrackCampaign
        '
        Me.chkTrackCampaign.AutoSize = True
        Me.chkTrackCampaign.Checked = True
        Me.chkTrackCampaign.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTrackCampaign.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.chkTrackCampaign.Location = New System.Drawing.Point(125, 161)
        Me.chkTrackCampaign.Name = "chkTrackCampaign"
        Me.chkTrackCampaign.Size = New System.Drawing.Size(119, 20)
        Me.chkTrackCampaign.TabIndex = 6
        Me.chkTrackCampaign.Text = "Track Campaign"
        Me.chkTrackCampaign.UseVisualStyleBackColor = True
        '
        'UiButton1
        '
        Me.UiButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiButton1.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.UiButton1.Location = New System.Drawing.Point(12, 18)
        Me.UiButton1.Name = "UiButton1"
        Me.UiButton1.Size = New System.Drawing.Size(124, 30)
        Me.UiButton1.TabIndex = 8
        Me.UiButton1.Text = "WordPress Help"
        '
        'txtInnerLink
        '
        Me.txtInnerLink.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtInnerLink.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtInnerLink.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInnerLink.BackGroundColor = System.Drawing.Color.White
        Me.txtInnerLink.BorderColor = System.Drawing.Color.Orange
        Me.txtInnerLink.BorderSize = 1
        Me.txtInnerLink.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtInnerLink.CornerDiameter = 4
        Me.txtInnerLink.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.String
        Me.txtInnerLink.DateValue = New Date(CType(0, Long))
        Me.txtInnerLink.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtInnerLink.FontColor = System.Drawing.Color.Black
        Me.txtInnerLink.Fonts = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtInnerLink.hasPickList = False
        Me.txtInnerLink.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.FullBorder
        Me.txtInnerLink.isReadOnly = False
        Me.txtInnerLink.LabelText = Nothing
        Me.txtInnerLink.LabelWidth = 90
        Me.txtInnerLink.LayoutFieldText = ""
        Me.txtInnerLink.LayoutLabelText = ""
        Me.txtInnerLink.Location = New System.Drawing.Point(125, 45)
        Me.txtInnerLink.MultiLine = False
        Me.txtInnerLink.Name = "txtInnerLink"
        Me.txtInnerLink.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtInnerLink.ShowLabel = False
        Me.txtInnerLink.Size = New System.Drawing.Size(414, 24)
        Me.txtInnerLink.SoftenUnFocus = True
        Me.txtInnerLink.TabIndex = 1
        Me.txtInnerLink.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtInnerLink.UseSystemPasswordChar = False
        Me.txtInnerLink.Value = ""
        '
        'txtWordPressSite
        '
        Me.txtWordPressSite.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtWordPressSite.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWordPressSite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWordPressSite.BackGroundColor = System.Drawing.Color.White
        Me.txtWordPressSite.BorderColor = System.Drawing.Color.Silver
        Me.txtWordPressSite.BorderSize = 1
        Me.txtWordPressSite.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtWordPressSite.CornerDiameter = 4
        Me.txtWordPressSite.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.String
        Me.txtWordPressSite.DateValue = New Date(CType(0, Long))
        Me.txtWordPressSite.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtWordPressSite.FontColor = System.Drawing.Color.Black
        Me.txtWordPressSite.Fonts = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtWordPressSite.hasPickList = False
        Me.txtWordPressSite.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.FullBorder
        Me.txtWordPressSite.isReadOnly = False
        Me.txtWordPressSite.LabelText = Nothing
        Me.txtWordPressSite.LabelWidth = 90
        Me.txtWordPressSite.LayoutFieldText = ""
        Me.txtWordPressSite.LayoutLabelText = ""
        Me.txtWordPressSite.Location = New System.Drawing.Point(125, 92)
        Me.txtWordPressSite.MultiLine = False
        Me.txtWordPressSite.Name = "txtWordPressSite"
        Me.txtWordPressSite.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtWordPressSite.ShowLabel = False
        Me.txtWordPressSite.Size = New System.Drawing.Size(329, 24)
        Me.txtWordPressSite.SoftenUnFocus = True
        Me.txtWordPressSite.TabIndex = 2
        Me.txtWordPressSite.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWordPressSite.UseSystemPasswordChar = False
        Me.txtWordPressSite.Value = ""
        '
        'lblSIte
        '
        Me.lblSIte.AutoSize = True
        Me.lblSIte.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSIte.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.lblSIte.Location = New System.Drawing.Point(22, 96)
        Me.lblSIte.Name = "lblSIte"
        Me.lblSIte.Size = New System.Drawing.Size(95, 16)
        Me.lblSIte.TabIndex = 2
        Me.lblSIte.Text = "WordPress Site"
        '
        'btnWPLink
        '
        Me.btnWPLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWPLink.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.btnWPLink.Location = New System.Drawing.Point(460, 91)
        Me.btnWPLink.Name = "btnWPLink"
        Me.btnWPLink.Size = New System.Drawing.Size(79, 24)
        Me.btnWPLink.TabIndex = 3
        Me.btnWPLink.Text = "Link"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(36, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Text in email"
        '
        'dddesination
        '
        Me.dddesination.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dddesination.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.dddesination.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        UiComboBoxItem5.FormatStyle.Alpha = 0
        UiComboBoxItem5.IsSeparator = False
        UiComboBoxItem5.Text = "Miles"
        UiComboBoxItem5.Value = "Miles"
        UiComboBoxItem6.FormatStyle.Alpha = 0
        UiComboBoxItem6.IsSeparator = False
        UiComboBoxItem6.Text = "Kilometers"
        UiComboBoxItem6.Value = "Kilometers"
        Me.dddesination.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem5, UiComboBoxItem6})
        Me.dddesination.Location = New System.Drawing.Point(127, 125)
        Me.dddesination.Name = "dddesination"
        Me.dddesination.Size = New System.Drawing.Size(327, 23)
        Me.dddesination.TabIndex = 4
        '
        'btnWPRefresh
        '
        Me.btnWPRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWPRefresh.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.btnWPRefresh.Location = New System.Drawing.Point(460, 124)
        Me.btnWPRefresh.Name = "btnWPRefresh"
        Me.btnWPRefresh.Size = New System.Drawing.Size(79, 24)
        Me.btnWPRefresh.TabIndex = 5
        Me.btnWPRefresh.Text = "Refresh"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.uiBtnWP)
        Me.Panel1.Controls.Add(Me.UiButton1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 199)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(555, 60)
        Me.Panel1.TabIndex = 0
        '
        'frmCampaignLink
        '
        Me.AcceptButton = Me.uiBtnWP
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(555, 259)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnWPRefresh)
        Me.Controls.Add(Me.dddesination)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnWPLink)
        Me.Controls.Add(Me.txtWordPressSite)
        Me.Controls.Add(Me.lblSIte)
        Me.Controls.Add(Me.chkTrackCampaign)
        Me.Controls.Add(Me.txtInnerLink)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkTrackPageHit)
        Me.Controls.Add(Me.lblDestination)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCampaignLink"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Link"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnWP As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblDestination As System.Windows.Forms.Label
    Friend WithEvents chkTrackPageHit As System.Windows.Forms.CheckBox
    Friend WithEvents txtInnerLink As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkTrackCampaign As System.Windows.Forms.CheckBox
    Friend WithEvents UiButton1 As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtWordPressSite As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents lblSIte As System.Windows.Forms.Label
    Friend WithEvents btnWPLink As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dddesination As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents btnWPRefresh As Janus.Windows.EditControls.UIButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
