<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCampaignFollowUp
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
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnOK = New Janus.Windows.EditControls.UIButton()
        Me.cboActivityPriority = New Janus.Windows.EditControls.UIComboBox()
        Me.cboScheduledFor = New Janus.Windows.EditControls.UIComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkExtend = New System.Windows.Forms.CheckBox()
        Me.cboActivityType = New Janus.Windows.EditControls.UIComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlExtend = New System.Windows.Forms.Panel()
        Me.numMinutes = New System.Windows.Forms.NumericUpDown()
        Me.cboAnchorField = New Janus.Windows.EditControls.UIComboBox()
        Me.cboTime = New Janus.Windows.EditControls.UIComboBox()
        Me.numDayOffset = New System.Windows.Forms.NumericUpDown()
        Me.cboOffsetType = New Janus.Windows.EditControls.UIComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboRegarding = New Janus.Windows.EditControls.UIComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkCreateActivity = New System.Windows.Forms.CheckBox()
        Me.pnlActivity = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.pnlExtend.SuspendLayout()
        CType(Me.numMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDayOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlActivity.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.uiBtnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 297)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(496, 60)
        Me.Panel1.TabIndex = 0
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.uiBtnCancel.Location = New System.Drawing.Point(375, 12)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(105, 36)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.uiBtnOK.Location = New System.Drawing.Point(252, 12)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(105, 36)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "OK"
        '
        'cboActivityPriority
        '
        Me.cboActivityPriority.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboActivityPriority.Font = New System.Drawing.Font("Tahoma", 9.75!)
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.IsSeparator = False
        UIComboBoxItem1.Text = "High"
        UIComboBoxItem1.Value = "High"
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.IsSeparator = False
        UIComboBoxItem2.Text = "Medium"
        UIComboBoxItem2.Value = "Medium"
        UIComboBoxItem3.FormatStyle.Alpha = 0
        UIComboBoxItem3.IsSeparator = False
        UIComboBoxItem3.Text = "Low"
        UIComboBoxItem3.Value = "Low"
        Me.cboActivityPriority.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2, UIComboBoxItem3})
        Me.cboActivityPriority.Location = New System.Drawing.Point(308, 8)
        Me.cboActivityPriority.Name = "cboActivityPriority"
        Me.cboActivityPriority.Size = New System.Drawing.Size(124, 23)
        Me.cboActivityPriority.TabIndex = 1
        '
        'cboScheduledFor
        '
        Me.cboScheduledFor.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboScheduledFor.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.cboScheduledFor.Location = New System.Drawing.Point(86, 41)
        Me.cboScheduledFor.Name = "cboScheduledFor"
        Me.cboScheduledFor.Size = New System.Drawing.Size(346, 23)
        Me.cboScheduledFor.TabIndex = 2
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label21.Location = New System.Drawing.Point(0, 45)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(85, 14)
        Me.Label21.TabIndex = 321
        Me.Label21.Text = "Scheduled For"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkExtend
        '
        Me.chkExtend.AutoSize = True
        Me.chkExtend.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.chkExtend.Location = New System.Drawing.Point(86, 119)
        Me.chkExtend.Name = "chkExtend"
        Me.chkExtend.Size = New System.Drawing.Size(209, 18)
        Me.chkExtend.TabIndex = 4
        Me.chkExtend.Text = "Use specific values when creating"
        Me.chkExtend.UseVisualStyleBackColor = True
        '
        'cboActivityType
        '
        Me.cboActivityType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboActivityType.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboActivityType.Location = New System.Drawing.Point(86, 8)
        Me.cboActivityType.Name = "cboActivityType"
        Me.cboActivityType.Size = New System.Drawing.Size(216, 23)
        Me.cboActivityType.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label9.Location = New System.Drawing.Point(48, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 14)
        Me.Label9.TabIndex = 317
        Me.Label9.Text = "Type"
        '
        'pnlExtend
        '
        Me.pnlExtend.Controls.Add(Me.numMinutes)
        Me.pnlExtend.Controls.Add(Me.cboAnchorField)
        Me.pnlExtend.Controls.Add(Me.cboTime)
        Me.pnlExtend.Controls.Add(Me.numDayOffset)
        Me.pnlExtend.Controls.Add(Me.cboOffsetType)
        Me.pnlExtend.Controls.Add(Me.Label8)
        Me.pnlExtend.Controls.Add(Me.Label3)
        Me.pnlExtend.Controls.Add(Me.Label10)
        Me.pnlExtend.Controls.Add(Me.Label12)
        Me.pnlExtend.Enabled = False
        Me.pnlExtend.Location = New System.Drawing.Point(12, 145)
        Me.pnlExtend.Name = "pnlExtend"
        Me.pnlExtend.Size = New System.Drawing.Size(420, 74)
        Me.pnlExtend.TabIndex = 5
        '
        'numMinutes
        '
        Me.numMinutes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numMinutes.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.numMinutes.Location = New System.Drawing.Point(265, 37)
        Me.numMinutes.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numMinutes.Name = "numMinutes"
        Me.numMinutes.Size = New System.Drawing.Size(40, 23)
        Me.numMinutes.TabIndex = 4
        '
        'cboAnchorField
        '
        Me.cboAnchorField.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboAnchorField.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.cboAnchorField.Location = New System.Drawing.Point(74, 3)
        Me.cboAnchorField.Name = "cboAnchorField"
        Me.cboAnchorField.Size = New System.Drawing.Size(117, 23)
        Me.cboAnchorField.TabIndex = 0
        '
        'cboTime
        '
        Me.cboTime.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.cboTime.Location = New System.Drawing.Point(74, 37)
        Me.cboTime.Name = "cboTime"
        Me.cboTime.Size = New System.Drawing.Size(117, 23)
        Me.cboTime.TabIndex = 1
        '
        'numDayOffset
        '
        Me.numDayOffset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numDayOffset.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.numDayOffset.Location = New System.Drawing.Point(264, 3)
        Me.numDayOffset.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numDayOffset.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.numDayOffset.Name = "numDayOffset"
        Me.numDayOffset.Size = New System.Drawing.Size(41, 23)
        Me.numDayOffset.TabIndex = 3
        '
        'cboOffsetType
        '
        Me.cboOffsetType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboOffsetType.Font = New System.Drawing.Font("Tahoma", 9.75!)
        UIComboBoxItem4.FormatStyle.Alpha = 0
        UIComboBoxItem4.IsSeparator = False
        UIComboBoxItem4.Text = "Calendar Days"
        UIComboBoxItem4.Value = "Calendar Days"
        UIComboBoxItem5.FormatStyle.Alpha = 0
        UIComboBoxItem5.IsSeparator = False
        UIComboBoxItem5.Text = "Business Days"
        UIComboBoxItem5.Value = "Business Days"
        Me.cboOffsetType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem4, UIComboBoxItem5})
        Me.cboOffsetType.Location = New System.Drawing.Point(313, 3)
        Me.cboOffsetType.Name = "cboOffsetType"
        Me.cboOffsetType.Size = New System.Drawing.Size(107, 23)
        Me.cboOffsetType.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(219, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Minutes"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(223, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Offset"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(14, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 13)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Start Date"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(15, 42)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 13)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Start Time"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboRegarding
        '
        Me.cboRegarding.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.cboRegarding.Location = New System.Drawing.Point(86, 73)
        Me.cboRegarding.Name = "cboRegarding"
        Me.cboRegarding.Size = New System.Drawing.Size(346, 23)
        Me.cboRegarding.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label13.Location = New System.Drawing.Point(22, 77)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(61, 14)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Regarding"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkCreateActivity
        '
        Me.chkCreateActivity.Checked = True
        Me.chkCreateActivity.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCreateActivity.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCreateActivity.Location = New System.Drawing.Point(107, 5)
        Me.chkCreateActivity.Name = "chkCreateActivity"
        Me.chkCreateActivity.Size = New System.Drawing.Size(346, 45)
        Me.chkCreateActivity.TabIndex = 323
        Me.chkCreateActivity.Text = "Create an activity when the email notification is sent or when a web page link is" & _
    " clicked and emailed back."
        Me.chkCreateActivity.UseVisualStyleBackColor = True
        '
        'pnlActivity
        '
        Me.pnlActivity.Controls.Add(Me.cboActivityType)
        Me.pnlActivity.Controls.Add(Me.Label9)
        Me.pnlActivity.Controls.Add(Me.cboActivityPriority)
        Me.pnlActivity.Controls.Add(Me.cboRegarding)
        Me.pnlActivity.Controls.Add(Me.pnlExtend)
        Me.pnlActivity.Controls.Add(Me.cboScheduledFor)
        Me.pnlActivity.Controls.Add(Me.Label21)
        Me.pnlActivity.Controls.Add(Me.Label13)
        Me.pnlActivity.Controls.Add(Me.chkExtend)
        Me.pnlActivity.Enabled = False
        Me.pnlActivity.Location = New System.Drawing.Point(21, 54)
        Me.pnlActivity.Name = "pnlActivity"
        Me.pnlActivity.Size = New System.Drawing.Size(450, 231)
        Me.pnlActivity.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(39, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 16)
        Me.Label1.TabIndex = 323
        Me.Label1.Text = "Follow Up"
        '
        'frmCampaignFollowUp
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(496, 357)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlActivity)
        Me.Controls.Add(Me.chkCreateActivity)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCampaignFollowUp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FollowUp"
        Me.Panel1.ResumeLayout(False)
        Me.pnlExtend.ResumeLayout(False)
        Me.pnlExtend.PerformLayout()
        CType(Me.numMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDayOffset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlActivity.ResumeLayout(False)
        Me.pnlActivity.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents cboActivityPriority As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboScheduledFor As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents chkExtend As System.Windows.Forms.CheckBox
    Friend WithEvents cboActivityType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlExtend As System.Windows.Forms.Panel
    Friend WithEvents cboAnchorField As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents numDayOffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboRegarding As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboOffsetType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkCreateActivity As System.Windows.Forms.CheckBox
    Friend WithEvents pnlActivity As System.Windows.Forms.Panel
    Friend WithEvents numMinutes As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboTime As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
