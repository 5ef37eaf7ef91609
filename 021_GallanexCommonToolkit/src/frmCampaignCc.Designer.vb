<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCampaignCc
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
        Me.uibtnOK = New Janus.Windows.EditControls.UIButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkRecordManager = New DevExpress.XtraEditors.CheckEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBCC = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.txtCC = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.chkRecordManager.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(187, 12)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(105, 36)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        '
        'uibtnOK
        '
        Me.uibtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnOK.Location = New System.Drawing.Point(80, 12)
        Me.uibtnOK.Name = "uibtnOK"
        Me.uibtnOK.Size = New System.Drawing.Size(105, 36)
        Me.uibtnOK.TabIndex = 0
        Me.uibtnOK.Text = "OK"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(20, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(26, 16)
        Me.Label10.TabIndex = 348
        Me.Label10.Text = "Cc:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(15, 107)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(31, 16)
        Me.Label14.TabIndex = 347
        Me.Label14.Text = "Bcc:"
        '
        'chkRecordManager
        '
        Me.chkRecordManager.Location = New System.Drawing.Point(50, 20)
        Me.chkRecordManager.Name = "chkRecordManager"
        Me.chkRecordManager.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRecordManager.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRecordManager.Properties.Appearance.Options.UseBackColor = True
        Me.chkRecordManager.Properties.Appearance.Options.UseFont = True
        Me.chkRecordManager.Properties.Caption = "Cc the Record Manager"
        Me.chkRecordManager.Size = New System.Drawing.Size(230, 20)
        Me.chkRecordManager.TabIndex = 342
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(51, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 16)
        Me.Label1.TabIndex = 350
        Me.Label1.Text = "Cc these additional emails"
        '
        'txtBCC
        '
        Me.txtBCC.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBCC.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBCC.BackGroundColor = System.Drawing.Color.White
        Me.txtBCC.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.txtBCC.BorderSize = 1
        Me.txtBCC.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBCC.CornerDiameter = 4
        Me.txtBCC.DataType = Global.Gallanex.Common.Classes.CustomControls.DataTypes.EmailAddress
        Me.txtBCC.DateValue = New Date(CType(0, Long))
        Me.txtBCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBCC.FontColor = System.Drawing.Color.Black
        Me.txtBCC.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBCC.hasPickList = False
        Me.txtBCC.ImpactBorderStyle = Global.Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.OutLook
        Me.txtBCC.isReadOnly = False
        Me.txtBCC.LabelText = Nothing
        Me.txtBCC.LabelWidth = 90
        Me.txtBCC.LayoutFieldText = ""
        Me.txtBCC.LayoutLabelText = ""
        Me.txtBCC.Location = New System.Drawing.Point(50, 104)
        Me.txtBCC.MultiLine = False
        Me.txtBCC.Name = "txtBCC"
        Me.txtBCC.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtBCC.ShowLabel = False
        Me.txtBCC.Size = New System.Drawing.Size(242, 24)
        Me.txtBCC.SoftenUnFocus = True
        Me.txtBCC.TabIndex = 2
        Me.txtBCC.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBCC.UseSystemPasswordChar = False
        Me.txtBCC.Value = ""
        '
        'txtCC
        '
        Me.txtCC.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCC.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCC.BackGroundColor = System.Drawing.Color.White
        Me.txtCC.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.txtCC.BorderSize = 1
        Me.txtCC.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtCC.CornerDiameter = 4
        Me.txtCC.DataType = Global.Gallanex.Common.Classes.CustomControls.DataTypes.EmailAddress
        Me.txtCC.DateValue = New Date(CType(0, Long))
        Me.txtCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCC.FontColor = System.Drawing.Color.Black
        Me.txtCC.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCC.hasPickList = False
        Me.txtCC.ImpactBorderStyle = Global.Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.OutLook
        Me.txtCC.isReadOnly = False
        Me.txtCC.LabelText = Nothing
        Me.txtCC.LabelWidth = 90
        Me.txtCC.LayoutFieldText = ""
        Me.txtCC.LayoutLabelText = ""
        Me.txtCC.Location = New System.Drawing.Point(50, 75)
        Me.txtCC.MultiLine = False
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtCC.ShowLabel = False
        Me.txtCC.Size = New System.Drawing.Size(242, 24)
        Me.txtCC.SoftenUnFocus = True
        Me.txtCC.TabIndex = 1
        Me.txtCC.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCC.UseSystemPasswordChar = False
        Me.txtCC.Value = ""
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.uibtnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 141)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(304, 60)
        Me.Panel1.TabIndex = 0
        '
        'frmCampaignCc
        '
        Me.AcceptButton = Me.uibtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(304, 201)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkRecordManager)
        Me.Controls.Add(Me.txtBCC)
        Me.Controls.Add(Me.txtCC)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCampaignCc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Send Cc"
        CType(Me.chkRecordManager.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkRecordManager As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtBCC As Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents txtCC As Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents Label14 As Windows.Forms.Label
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents Panel1 As Windows.Forms.Panel
End Class
