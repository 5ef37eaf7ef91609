<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPageLink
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
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnWP = New Janus.Windows.EditControls.UIButton()
        Me.lblDestination = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkTrackCampaign = New System.Windows.Forms.CheckBox()
        Me.txtInnerLink = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtDestination = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtParm1val = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.chkTrackContactID = New System.Windows.Forms.CheckBox()
        Me.chkTrackPageHit = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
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
        Me.lblDestination.Location = New System.Drawing.Point(12, 91)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(83, 16)
        Me.lblDestination.TabIndex = 3
        Me.lblDestination.Text = "Landing Page"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Gray
        Me.Label1.Location = New System.Drawing.Point(115, 21)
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
        Me.chkTrackCampaign.Location = New System.Drawing.Point(111, 150)
        Me.chkTrackCampaign.Name = "chkTrackCampaign"
        Me.chkTrackCampaign.Size = New System.Drawing.Size(119, 20)
        Me.chkTrackCampaign.TabIndex = 6
        Me.chkTrackCampaign.Text = "Track Campaign"
        Me.chkTrackCampaign.UseVisualStyleBackColor = True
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
        Me.txtInnerLink.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.STRING
        Me.txtInnerLink.DateValue = New Date(CType(0, Long))
        Me.txtInnerLink.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtInnerLink.FontColor = System.Drawing.Color.Black
        Me.txtInnerLink.Fonts = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtInnerLink.hasPickList = False
        Me.txtInnerLink.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.FULL
        Me.txtInnerLink.isReadOnly = False
        Me.txtInnerLink.LabelText = Nothing
        Me.txtInnerLink.LabelWidth = 90
        Me.txtInnerLink.LayoutFieldText = ""
        Me.txtInnerLink.LayoutLabelText = ""
        Me.txtInnerLink.Location = New System.Drawing.Point(111, 45)
        Me.txtInnerLink.MultiLine = False
        Me.txtInnerLink.Name = "txtInnerLink"
        Me.txtInnerLink.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtInnerLink.ShowLabel = False
        Me.txtInnerLink.Size = New System.Drawing.Size(428, 24)
        Me.txtInnerLink.SoftenUnFocus = True
        Me.txtInnerLink.TabIndex = 1
        Me.txtInnerLink.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtInnerLink.UseSystemPasswordChar = False
        Me.txtInnerLink.Value = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(14, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Text in email"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.uiBtnWP)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 309)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(555, 60)
        Me.Panel1.TabIndex = 0
        '
        'txtDestination
        '
        Me.txtDestination.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDestination.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDestination.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDestination.BackGroundColor = System.Drawing.Color.White
        Me.txtDestination.BorderColor = System.Drawing.Color.Orange
        Me.txtDestination.BorderSize = 1
        Me.txtDestination.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDestination.CornerDiameter = 4
        Me.txtDestination.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.STRING
        Me.txtDestination.DateValue = New Date(CType(0, Long))
        Me.txtDestination.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtDestination.FontColor = System.Drawing.Color.Black
        Me.txtDestination.Fonts = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtDestination.hasPickList = False
        Me.txtDestination.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.FULL
        Me.txtDestination.isReadOnly = False
        Me.txtDestination.LabelText = Nothing
        Me.txtDestination.LabelWidth = 90
        Me.txtDestination.LayoutFieldText = ""
        Me.txtDestination.LayoutLabelText = ""
        Me.txtDestination.Location = New System.Drawing.Point(111, 85)
        Me.txtDestination.MultiLine = False
        Me.txtDestination.Name = "txtDestination"
        Me.txtDestination.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtDestination.ShowLabel = False
        Me.txtDestination.Size = New System.Drawing.Size(428, 24)
        Me.txtDestination.SoftenUnFocus = True
        Me.txtDestination.TabIndex = 8
        Me.txtDestination.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDestination.UseSystemPasswordChar = False
        Me.txtDestination.Value = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(137, 210)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 16)
        Me.Label3.TabIndex = 10
        '
        'txtParm1val
        '
        Me.txtParm1val.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtParm1val.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtParm1val.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtParm1val.BackGroundColor = System.Drawing.Color.White
        Me.txtParm1val.BorderColor = System.Drawing.Color.Orange
        Me.txtParm1val.BorderSize = 1
        Me.txtParm1val.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtParm1val.CornerDiameter = 4
        Me.txtParm1val.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.STRING
        Me.txtParm1val.DateValue = New Date(CType(0, Long))
        Me.txtParm1val.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtParm1val.FontColor = System.Drawing.Color.Black
        Me.txtParm1val.Fonts = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtParm1val.hasPickList = False
        Me.txtParm1val.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.FULL
        Me.txtParm1val.isReadOnly = False
        Me.txtParm1val.LabelText = Nothing
        Me.txtParm1val.LabelWidth = 90
        Me.txtParm1val.LayoutFieldText = ""
        Me.txtParm1val.LayoutLabelText = ""
        Me.txtParm1val.Location = New System.Drawing.Point(111, 233)
        Me.txtParm1val.MultiLine = False
        Me.txtParm1val.Name = "txtParm1val"
        Me.txtParm1val.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtParm1val.ShowLabel = False
        Me.txtParm1val.Size = New System.Drawing.Size(428, 24)
        Me.txtParm1val.SoftenUnFocus = True
        Me.txtParm1val.TabIndex = 13
        Me.txtParm1val.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtParm1val.UseSystemPasswordChar = False
        Me.txtParm1val.Value = ""
        '
        'chkTrackContactID
        '
        Me.chkTrackContactID.AutoSize = True
        Me.chkTrackContactID.Checked = True
        Me.chkTrackContactID.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTrackContactID.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.chkTrackContactID.Location = New System.Drawing.Point(111, 124)
        Me.chkTrackContactID.Name = "chkTrackContactID"
        Me.chkTrackContactID.Size = New System.Drawing.Size(117, 20)
        Me.chkTrackContactID.TabIndex = 19
        Me.chkTrackContactID.Text = "Track ContactID"
        Me.chkTrackContactID.UseVisualStyleBackColor = True
        '
        'chkTrackPageHit
        '
        Me.chkTrackPageHit.AutoSize = True
        Me.chkTrackPageHit.Checked = True
        Me.chkTrackPageHit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTrackPageHit.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.chkTrackPageHit.Location = New System.Drawing.Point(111, 176)
        Me.chkTrackPageHit.Name = "chkTrackPageHit"
        Me.chkTrackPageHit.Size = New System.Drawing.Size(115, 20)
        Me.chkTrackPageHit.TabIndex = 7
        Me.chkTrackPageHit.Text = "Track Page Hits"
        Me.chkTrackPageHit.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(112, 211)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(133, 16)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Additional Parameters"
        '
        'frmPageLink
        '
        Me.AcceptButton = Me.uiBtnWP
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(555, 369)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.chkTrackContactID)
        Me.Controls.Add(Me.txtParm1val)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDestination)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkTrackCampaign)
        Me.Controls.Add(Me.txtInnerLink)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkTrackPageHit)
        Me.Controls.Add(Me.lblDestination)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPageLink"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Page Link"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnWP As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblDestination As System.Windows.Forms.Label
    Friend WithEvents txtInnerLink As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkTrackCampaign As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtDestination As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtParm1val As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents chkTrackContactID As System.Windows.Forms.CheckBox
    Friend WithEvents chkTrackPageHit As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
