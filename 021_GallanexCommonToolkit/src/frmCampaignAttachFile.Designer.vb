<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCampaignAttachFile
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
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Me.btnInsertAttachment = New System.Windows.Forms.Button
        Me.cboTemplatesEmailAttachment = New Janus.Windows.EditControls.UIComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblEmailBody = New System.Windows.Forms.Label
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton
        Me.uibtnOK = New Janus.Windows.EditControls.UIButton
        Me.txtEmailAttachmentName = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
        Me.BaseControlUICharacter1 = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.pnlLine = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'btnInsertAttachment
        '
        Me.btnInsertAttachment.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnInsertAttachment.ImageIndex = 7
        Me.btnInsertAttachment.Location = New System.Drawing.Point(495, 127)
        Me.btnInsertAttachment.Name = "btnInsertAttachment"
        Me.btnInsertAttachment.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnInsertAttachment.Size = New System.Drawing.Size(27, 25)
        Me.btnInsertAttachment.TabIndex = 411
        Me.btnInsertAttachment.Text = "<>"
        '
        'cboTemplatesEmailAttachment
        '
        Me.cboTemplatesEmailAttachment.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboTemplatesEmailAttachment.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.IsSeparator = False
        UiComboBoxItem1.Text = "Contacts"
        UiComboBoxItem1.Value = "Contacts"
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.IsSeparator = False
        UiComboBoxItem2.Text = "Companies"
        UiComboBoxItem2.Value = "Companies"
        UiComboBoxItem3.FormatStyle.Alpha = 0
        UiComboBoxItem3.IsSeparator = False
        UiComboBoxItem3.Text = "Groups"
        UiComboBoxItem3.Value = "Groups"
        UiComboBoxItem4.FormatStyle.Alpha = 0
        UiComboBoxItem4.IsSeparator = False
        UiComboBoxItem4.Text = "Opportunities"
        UiComboBoxItem4.Value = "Opportunities"
        Me.cboTemplatesEmailAttachment.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2, UiComboBoxItem3, UiComboBoxItem4})
        Me.cboTemplatesEmailAttachment.Location = New System.Drawing.Point(167, 158)
        Me.cboTemplatesEmailAttachment.Name = "cboTemplatesEmailAttachment"
        Me.cboTemplatesEmailAttachment.Size = New System.Drawing.Size(355, 23)
        Me.cboTemplatesEmailAttachment.TabIndex = 407
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(48, 130)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(115, 18)
        Me.Label10.TabIndex = 412
        Me.Label10.Text = "Attachment Name:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEmailBody
        '
        Me.lblEmailBody.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmailBody.Location = New System.Drawing.Point(11, 161)
        Me.lblEmailBody.Name = "lblEmailBody"
        Me.lblEmailBody.Size = New System.Drawing.Size(152, 18)
        Me.lblEmailBody.TabIndex = 409
        Me.lblEmailBody.Text = "Attachment Template:"
        Me.lblEmailBody.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(433, 214)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(95, 30)
        Me.uiBtnCancel.TabIndex = 404
        Me.uiBtnCancel.Text = "Cancel"
        '
        'uibtnOK
        '
        Me.uibtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uibtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uibtnOK.Location = New System.Drawing.Point(326, 214)
        Me.uibtnOK.Name = "uibtnOK"
        Me.uibtnOK.Size = New System.Drawing.Size(95, 30)
        Me.uibtnOK.TabIndex = 403
        Me.uibtnOK.Text = "OK"
        '
        'txtEmailAttachmentName
        '
        Me.txtEmailAttachmentName.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEmailAttachmentName.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEmailAttachmentName.BackGroundColor = System.Drawing.Color.White
        Me.txtEmailAttachmentName.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.txtEmailAttachmentName.BorderSize = 1
        Me.txtEmailAttachmentName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEmailAttachmentName.CornerDiameter = 4
        Me.txtEmailAttachmentName.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Char
        Me.txtEmailAttachmentName.DateValue = New Date(CType(0, Long))
        Me.txtEmailAttachmentName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailAttachmentName.FontColor = System.Drawing.Color.Black
        Me.txtEmailAttachmentName.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmailAttachmentName.hasPickList = False
        Me.txtEmailAttachmentName.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.FromUp
        Me.txtEmailAttachmentName.isReadOnly = False
        Me.txtEmailAttachmentName.LabelText = Nothing
        Me.txtEmailAttachmentName.LabelWidth = 90
        Me.txtEmailAttachmentName.LayoutFieldText = ""
        Me.txtEmailAttachmentName.LayoutLabelText = ""
        Me.txtEmailAttachmentName.Location = New System.Drawing.Point(167, 128)
        Me.txtEmailAttachmentName.MultiLine = False
        Me.txtEmailAttachmentName.Name = "txtEmailAttachmentName"
        Me.txtEmailAttachmentName.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtEmailAttachmentName.ShowLabel = False
        Me.txtEmailAttachmentName.Size = New System.Drawing.Size(326, 24)
        Me.txtEmailAttachmentName.SoftenUnFocus = True
        Me.txtEmailAttachmentName.TabIndex = 406
        Me.txtEmailAttachmentName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEmailAttachmentName.Value = ""
        '
        'BaseControlUICharacter1
        '
        Me.BaseControlUICharacter1.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.BaseControlUICharacter1.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.BaseControlUICharacter1.BackGroundColor = System.Drawing.Color.White
        Me.BaseControlUICharacter1.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.BaseControlUICharacter1.BorderSize = 1
        Me.BaseControlUICharacter1.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.BaseControlUICharacter1.CornerDiameter = 4
        Me.BaseControlUICharacter1.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Char
        Me.BaseControlUICharacter1.DateValue = New Date(CType(0, Long))
        Me.BaseControlUICharacter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BaseControlUICharacter1.FontColor = System.Drawing.Color.Black
        Me.BaseControlUICharacter1.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BaseControlUICharacter1.hasPickList = False
        Me.BaseControlUICharacter1.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.FromUp
        Me.BaseControlUICharacter1.isReadOnly = False
        Me.BaseControlUICharacter1.LabelText = Nothing
        Me.BaseControlUICharacter1.LabelWidth = 90
        Me.BaseControlUICharacter1.LayoutFieldText = ""
        Me.BaseControlUICharacter1.LayoutLabelText = ""
        Me.BaseControlUICharacter1.Location = New System.Drawing.Point(167, 37)
        Me.BaseControlUICharacter1.MultiLine = False
        Me.BaseControlUICharacter1.Name = "BaseControlUICharacter1"
        Me.BaseControlUICharacter1.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.BaseControlUICharacter1.ShowLabel = False
        Me.BaseControlUICharacter1.Size = New System.Drawing.Size(326, 24)
        Me.BaseControlUICharacter1.SoftenUnFocus = True
        Me.BaseControlUICharacter1.TabIndex = 413
        Me.BaseControlUICharacter1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.BaseControlUICharacter1.Value = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(36, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 18)
        Me.Label1.TabIndex = 414
        Me.Label1.Text = "Files(s)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.ImageIndex = 7
        Me.Button1.Location = New System.Drawing.Point(495, 36)
        Me.Button1.Name = "Button1"
        Me.Button1.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Button1.Size = New System.Drawing.Size(27, 25)
        Me.Button1.TabIndex = 415
        Me.Button1.Text = "..."
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(168, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(202, 18)
        Me.Label2.TabIndex = 416
        Me.Label2.Text = "Files on your computer:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(164, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(202, 18)
        Me.Label3.TabIndex = 417
        Me.Label3.Text = "Files created using a template:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlLine
        '
        Me.pnlLine.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlLine.Location = New System.Drawing.Point(14, 89)
        Me.pnlLine.Name = "pnlLine"
        Me.pnlLine.Size = New System.Drawing.Size(507, 2)
        Me.pnlLine.TabIndex = 418
        '
        'frmCampaignAttachFile
        '
        Me.AcceptButton = Me.uibtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(540, 256)
        Me.Controls.Add(Me.pnlLine)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.BaseControlUICharacter1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnInsertAttachment)
        Me.Controls.Add(Me.txtEmailAttachmentName)
        Me.Controls.Add(Me.cboTemplatesEmailAttachment)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblEmailBody)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uibtnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCampaignAttachFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Attach File"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnInsertAttachment As System.Windows.Forms.Button
    Friend WithEvents txtEmailAttachmentName As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents cboTemplatesEmailAttachment As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblEmailBody As System.Windows.Forms.Label
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uibtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents BaseControlUICharacter1 As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlLine As System.Windows.Forms.Panel
End Class
