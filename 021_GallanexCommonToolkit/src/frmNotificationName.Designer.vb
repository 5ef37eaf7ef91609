<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotificationName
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNotificationName))
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.uibtnOK = New Janus.Windows.EditControls.UIButton()
        Me.lblCampaignnote1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtActionNumber = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtActionName = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(287, 12)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(105, 36)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        '
        'uibtnOK
        '
        Me.uibtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uibtnOK.Location = New System.Drawing.Point(180, 12)
        Me.uibtnOK.Name = "uibtnOK"
        Me.uibtnOK.Size = New System.Drawing.Size(105, 36)
        Me.uibtnOK.TabIndex = 0
        Me.uibtnOK.Text = "OK"
        '
        'lblCampaignnote1
        '
        Me.lblCampaignnote1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCampaignnote1.Location = New System.Drawing.Point(75, 93)
        Me.lblCampaignnote1.Name = "lblCampaignnote1"
        Me.lblCampaignnote1.Size = New System.Drawing.Size(140, 18)
        Me.lblCampaignnote1.TabIndex = 401
        Me.lblCampaignnote1.Text = "Notification Name:"
        Me.lblCampaignnote1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.txtActionNumber)
        Me.Panel1.Controls.Add(Me.uibtnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 151)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(404, 60)
        Me.Panel1.TabIndex = 1
        '
        'txtActionNumber
        '
        Me.txtActionNumber.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtActionNumber.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtActionNumber.BackGroundColor = System.Drawing.Color.White
        Me.txtActionNumber.BorderColor = System.Drawing.Color.Gray
        Me.txtActionNumber.BorderSize = 1
        Me.txtActionNumber.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtActionNumber.CornerDiameter = 4
        Me.txtActionNumber.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Numeric
        Me.txtActionNumber.DateValue = New Date(CType(0, Long))
        Me.txtActionNumber.Enabled = False
        Me.txtActionNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActionNumber.FontColor = System.Drawing.Color.Black
        Me.txtActionNumber.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActionNumber.hasPickList = False
        Me.txtActionNumber.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Square
        Me.txtActionNumber.isReadOnly = False
        Me.txtActionNumber.LabelText = Nothing
        Me.txtActionNumber.LabelWidth = 90
        Me.txtActionNumber.LayoutFieldText = ""
        Me.txtActionNumber.LayoutLabelText = ""
        Me.txtActionNumber.Location = New System.Drawing.Point(26, 24)
        Me.txtActionNumber.MultiLine = False
        Me.txtActionNumber.Name = "txtActionNumber"
        Me.txtActionNumber.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtActionNumber.ShowLabel = False
        Me.txtActionNumber.Size = New System.Drawing.Size(92, 24)
        Me.txtActionNumber.SoftenUnFocus = True
        Me.txtActionNumber.TabIndex = 2
        Me.txtActionNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtActionNumber.UseSystemPasswordChar = False
        Me.txtActionNumber.Value = ""
        Me.txtActionNumber.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label1.Location = New System.Drawing.Point(75, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(306, 50)
        Me.Label1.TabIndex = 403
        Me.Label1.Text = "A notification can send multiple distinct emails to contacts in a specific group " & _
    "or saved lookup which can be automated on a schedule."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.TabIndex = 404
        Me.PictureBox1.TabStop = False
        '
        'txtActionName
        '
        Me.txtActionName.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtActionName.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtActionName.BackGroundColor = System.Drawing.Color.White
        Me.txtActionName.BorderColor = System.Drawing.Color.Orange
        Me.txtActionName.BorderSize = 1
        Me.txtActionName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtActionName.CornerDiameter = 4
        Me.txtActionName.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtActionName.DateValue = New Date(CType(0, Long))
        Me.txtActionName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActionName.FontColor = System.Drawing.Color.Black
        Me.txtActionName.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActionName.hasPickList = False
        Me.txtActionName.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Square
        Me.txtActionName.isReadOnly = False
        Me.txtActionName.LabelText = Nothing
        Me.txtActionName.LabelWidth = 90
        Me.txtActionName.LayoutFieldText = ""
        Me.txtActionName.LayoutLabelText = ""
        Me.txtActionName.Location = New System.Drawing.Point(75, 114)
        Me.txtActionName.MultiLine = False
        Me.txtActionName.Name = "txtActionName"
        Me.txtActionName.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtActionName.ShowLabel = False
        Me.txtActionName.Size = New System.Drawing.Size(315, 24)
        Me.txtActionName.SoftenUnFocus = True
        Me.txtActionName.TabIndex = 0
        Me.txtActionName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtActionName.UseSystemPasswordChar = False
        Me.txtActionName.Value = ""
        '
        'frmNotificationName
        '
        Me.AcceptButton = Me.uibtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(404, 211)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtActionName)
        Me.Controls.Add(Me.lblCampaignnote1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNotificationName"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Name"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtActionNumber As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents txtActionName As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblCampaignnote1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox


End Class
