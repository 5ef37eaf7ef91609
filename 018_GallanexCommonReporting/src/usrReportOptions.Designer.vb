Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrReportOptions
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(
                           ByVal disposing As Boolean)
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrReportOptions))
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlOptions = New Global.Gallanex.Common.Classes.CustomControls.PanelRoundedGallanex()
        Me.UsrTaskScheduleOptions1 = New Global.Gallanex.Common.Reporting.usrTaskScheduleOptions()
        Me.pnlEmailDetails = New System.Windows.Forms.Panel()
        Me.EMAILRadAsBody = New System.Windows.Forms.RadioButton()
        Me.EMAILRadAsAttachment = New System.Windows.Forms.RadioButton()
        Me.cboOutputTypes = New Janus.Windows.EditControls.UIComboBox()
        Me.chkSupressDetails = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSupressHeader = New DevExpress.XtraEditors.CheckEdit()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlActivityDetails = New System.Windows.Forms.Panel()
        Me.txtRegarding = New Global.Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.cboActivityType = New Janus.Windows.EditControls.UIComboBox()
        Me.cboScheduledFor = New Janus.Windows.EditControls.UIComboBox()
        Me.cboActivityPriority = New Janus.Windows.EditControls.UIComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkSendEmail = New DevExpress.XtraEditors.CheckEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkCreateActivity = New DevExpress.XtraEditors.CheckEdit()
        Me.lblDailySend = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.pnlOptions.SuspendLayout()
        Me.pnlEmailDetails.SuspendLayout()
        CType(Me.chkSupressDetails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSupressHeader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlActivityDetails.SuspendLayout()
        CType(Me.chkSendEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCreateActivity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Appointment_Call.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Appointment_Meeting.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Appointment_ToDo.bmp")
        Me.ImageList1.Images.SetKeyName(3, "new.bmp")
        Me.ImageList1.Images.SetKeyName(4, "Appointment_Notes.bmp")
        Me.ImageList1.Images.SetKeyName(5, "Appointment_Recurring.bmp")
        Me.ImageList1.Images.SetKeyName(6, "Appointment_Alarmed.bmp")
        Me.ImageList1.Images.SetKeyName(7, "Appointment_isPrivate.bmp")
        Me.ImageList1.Images.SetKeyName(8, "Appointment_ActivitySeries.bmp")
        Me.ImageList1.Images.SetKeyName(9, "Appointment_ProjectTotals.bmp")
        Me.ImageList1.Images.SetKeyName(10, "Appointment_InvitationGreenCircle.bmp")
        Me.ImageList1.Images.SetKeyName(11, "Appointment_InvitationGreenRedCircle.bmp")
        Me.ImageList1.Images.SetKeyName(12, "Appointment_InvitationGreenYellowCircle.bmp")
        Me.ImageList1.Images.SetKeyName(13, "Appointment_InvitationRedCircle.bmp")
        Me.ImageList1.Images.SetKeyName(14, "Appointment_InvitationYellowCircle.bmp")
        Me.ImageList1.Images.SetKeyName(15, "Appointment_InvitationYellowRedCircle.bmp")
        '
        'pnlOptions
        '
        Me.pnlOptions.BackColor = System.Drawing.SystemColors.Control
        Me.pnlOptions.BackGroundColor = System.Drawing.Color.White
        Me.pnlOptions.BorderColor = System.Drawing.Color.Orange
        Me.pnlOptions.BorderSize = 1
        Me.pnlOptions.Controls.Add(Me.UsrTaskScheduleOptions1)
        Me.pnlOptions.Controls.Add(Me.pnlEmailDetails)
        Me.pnlOptions.Controls.Add(Me.Label9)
        Me.pnlOptions.Controls.Add(Me.pnlActivityDetails)
        Me.pnlOptions.Controls.Add(Me.Label4)
        Me.pnlOptions.Controls.Add(Me.Label6)
        Me.pnlOptions.Controls.Add(Me.chkSendEmail)
        Me.pnlOptions.Controls.Add(Me.Label2)
        Me.pnlOptions.Controls.Add(Me.chkCreateActivity)
        Me.pnlOptions.Controls.Add(Me.lblDailySend)
        Me.pnlOptions.CornerDiameter = 8
        Me.pnlOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOptions.FooterBackColor = System.Drawing.Color.White
        Me.pnlOptions.FooterFont = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlOptions.FooterText = "Footer Text"
        Me.pnlOptions.FooterTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.pnlOptions.FooterVisible = False
        Me.pnlOptions.HeaderBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnlOptions.HeaderFont = New System.Drawing.Font("Tahoma", 12.0!)
        Me.pnlOptions.HeaderText = "Options"
        Me.pnlOptions.HeaderTextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.pnlOptions.HeaderVisible = True
        Me.pnlOptions.ImpactBorderStyle = Global.Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.None
        Me.pnlOptions.Location = New System.Drawing.Point(0, 0)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.RunDesignerWizard = True
        Me.pnlOptions.Size = New System.Drawing.Size(310, 619)
        Me.pnlOptions.TabIndex = 265
        Me.pnlOptions.Text = "Options"
        '
        'UsrTaskScheduleOptions1
        '
        Me.UsrTaskScheduleOptions1.BackColor = System.Drawing.Color.White
        Me.UsrTaskScheduleOptions1.CurrentDatabase = ""
        Me.UsrTaskScheduleOptions1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrTaskScheduleOptions1.Location = New System.Drawing.Point(12, 373)
        Me.UsrTaskScheduleOptions1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.UsrTaskScheduleOptions1.Name = "UsrTaskScheduleOptions1"
        Me.UsrTaskScheduleOptions1.PadFile = ""
        Me.UsrTaskScheduleOptions1.Size = New System.Drawing.Size(294, 231)
        Me.UsrTaskScheduleOptions1.TabIndex = 368
        Me.UsrTaskScheduleOptions1.TaskName = ""
        '
        'pnlEmailDetails
        '
        Me.pnlEmailDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlEmailDetails.BackColor = System.Drawing.Color.White
        Me.pnlEmailDetails.Controls.Add(Me.EMAILRadAsBody)
        Me.pnlEmailDetails.Controls.Add(Me.EMAILRadAsAttachment)
        Me.pnlEmailDetails.Controls.Add(Me.cboOutputTypes)
        Me.pnlEmailDetails.Controls.Add(Me.chkSupressDetails)
        Me.pnlEmailDetails.Controls.Add(Me.chkSupressHeader)
        Me.pnlEmailDetails.Location = New System.Drawing.Point(68, 101)
        Me.pnlEmailDetails.Name = "pnlEmailDetails"
        Me.pnlEmailDetails.Size = New System.Drawing.Size(234, 97)
        Me.pnlEmailDetails.TabIndex = 317
        '
        'EMAILRadAsBody
        '
        Me.EMAILRadAsBody.AutoSize = True
        Me.EMAILRadAsBody.Location = New System.Drawing.Point(9, 3)
        Me.EMAILRadAsBody.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.EMAILRadAsBody.Name = "EMAILRadAsBody"
        Me.EMAILRadAsBody.Size = New System.Drawing.Size(130, 18)
        Me.EMAILRadAsBody.TabIndex = 3
        Me.EMAILRadAsBody.Text = "Embed in the email"
        Me.EMAILRadAsBody.UseVisualStyleBackColor = True
        '
        'EMAILRadAsAttachment
        '
        Me.EMAILRadAsAttachment.AutoSize = True
        Me.EMAILRadAsAttachment.Checked = True
        Me.EMAILRadAsAttachment.Location = New System.Drawing.Point(9, 24)
        Me.EMAILRadAsAttachment.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.EMAILRadAsAttachment.Name = "EMAILRadAsAttachment"
        Me.EMAILRadAsAttachment.Size = New System.Drawing.Size(83, 18)
        Me.EMAILRadAsAttachment.TabIndex = 2
        Me.EMAILRadAsAttachment.TabStop = True
        Me.EMAILRadAsAttachment.Text = "Attach As:"
        Me.EMAILRadAsAttachment.UseVisualStyleBackColor = True
        '
        'cboOutputTypes
        '
        Me.cboOutputTypes.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboOutputTypes.Location = New System.Drawing.Point(95, 24)
        Me.cboOutputTypes.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cboOutputTypes.Name = "cboOutputTypes"
        Me.cboOutputTypes.Size = New System.Drawing.Size(80, 22)
        Me.cboOutputTypes.TabIndex = 6
        '
        'chkSupressDetails
        '
        Me.chkSupressDetails.Location = New System.Drawing.Point(9, 48)
        Me.chkSupressDetails.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkSupressDetails.Name = "chkSupressDetails"
        Me.chkSupressDetails.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSupressDetails.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.chkSupressDetails.Properties.Appearance.Options.UseBackColor = True
        Me.chkSupressDetails.Properties.Appearance.Options.UseFont = True
        Me.chkSupressDetails.Properties.Caption = "Collapse 'details' band"
        Me.chkSupressDetails.Size = New System.Drawing.Size(206, 20)
        Me.chkSupressDetails.TabIndex = 7
        '
        'chkSupressHeader
        '
        Me.chkSupressHeader.Location = New System.Drawing.Point(9, 70)
        Me.chkSupressHeader.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkSupressHeader.Name = "chkSupressHeader"
        Me.chkSupressHeader.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSupressHeader.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.chkSupressHeader.Properties.Appearance.Options.UseBackColor = True
        Me.chkSupressHeader.Properties.Appearance.Options.UseFont = True
        Me.chkSupressHeader.Properties.Caption = "Hide the 'header'and 'footer'"
        Me.chkSupressHeader.Size = New System.Drawing.Size(208, 20)
        Me.chkSupressHeader.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(41, 258)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 14)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "Type"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlActivityDetails
        '
        Me.pnlActivityDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlActivityDetails.BackColor = System.Drawing.Color.White
        Me.pnlActivityDetails.Controls.Add(Me.txtRegarding)
        Me.pnlActivityDetails.Controls.Add(Me.cboActivityType)
        Me.pnlActivityDetails.Controls.Add(Me.cboScheduledFor)
        Me.pnlActivityDetails.Controls.Add(Me.cboActivityPriority)
        Me.pnlActivityDetails.Location = New System.Drawing.Point(78, 251)
        Me.pnlActivityDetails.Name = "pnlActivityDetails"
        Me.pnlActivityDetails.Size = New System.Drawing.Size(218, 89)
        Me.pnlActivityDetails.TabIndex = 318
        '
        'txtRegarding
        '
        Me.txtRegarding.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtRegarding.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRegarding.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegarding.BackGroundColor = System.Drawing.Color.White
        Me.txtRegarding.BorderColor = System.Drawing.Color.Silver
        Me.txtRegarding.BorderSize = 1
        Me.txtRegarding.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtRegarding.CornerDiameter = 4
        Me.txtRegarding.DataType = Global.Gallanex.Common.Classes.CustomControls.DataTypes.String
        Me.txtRegarding.DateValue = New Date(CType(0, Long))
        Me.txtRegarding.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtRegarding.FontColor = System.Drawing.Color.Black
        Me.txtRegarding.Fonts = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtRegarding.hasPickList = False
        Me.txtRegarding.ImpactBorderStyle = Global.Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.None
        Me.txtRegarding.isReadOnly = False
        Me.txtRegarding.LabelText = Nothing
        Me.txtRegarding.LabelWidth = 90
        Me.txtRegarding.LayoutFieldText = ""
        Me.txtRegarding.LayoutLabelText = ""
        Me.txtRegarding.Location = New System.Drawing.Point(3, 60)
        Me.txtRegarding.MultiLine = False
        Me.txtRegarding.Name = "txtRegarding"
        Me.txtRegarding.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtRegarding.ShowLabel = False
        Me.txtRegarding.Size = New System.Drawing.Size(215, 24)
        Me.txtRegarding.SoftenUnFocus = True
        Me.txtRegarding.TabIndex = 317
        Me.txtRegarding.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRegarding.UseSystemPasswordChar = False
        Me.txtRegarding.Value = ""
        '
        'cboActivityType
        '
        Me.cboActivityType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboActivityType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboActivityType.Location = New System.Drawing.Point(3, 4)
        Me.cboActivityType.Name = "cboActivityType"
        Me.cboActivityType.Size = New System.Drawing.Size(145, 22)
        Me.cboActivityType.TabIndex = 39
        '
        'cboScheduledFor
        '
        Me.cboScheduledFor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboScheduledFor.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboScheduledFor.Location = New System.Drawing.Point(3, 32)
        Me.cboScheduledFor.Name = "cboScheduledFor"
        Me.cboScheduledFor.Size = New System.Drawing.Size(215, 22)
        Me.cboScheduledFor.TabIndex = 315
        '
        'cboActivityPriority
        '
        Me.cboActivityPriority.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboActivityPriority.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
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
        Me.cboActivityPriority.Location = New System.Drawing.Point(154, 4)
        Me.cboActivityPriority.Name = "cboActivityPriority"
        Me.cboActivityPriority.Size = New System.Drawing.Size(64, 22)
        Me.cboActivityPriority.TabIndex = 43
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(11, 315)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 14)
        Me.Label4.TabIndex = 316
        Me.Label4.Text = "Regarding"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(45, 287)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 14)
        Me.Label6.TabIndex = 318
        Me.Label6.Text = "User"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkSendEmail
        '
        Me.chkSendEmail.Location = New System.Drawing.Point(76, 80)
        Me.chkSendEmail.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkSendEmail.Name = "chkSendEmail"
        Me.chkSendEmail.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSendEmail.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.chkSendEmail.Properties.Appearance.Options.UseBackColor = True
        Me.chkSendEmail.Properties.Appearance.Options.UseFont = True
        Me.chkSendEmail.Properties.Caption = "Send an Email"
        Me.chkSendEmail.Size = New System.Drawing.Size(104, 20)
        Me.chkSendEmail.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 231)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 14)
        Me.Label2.TabIndex = 367
        Me.Label2.Text = "Activity"
        '
        'chkCreateActivity
        '
        Me.chkCreateActivity.Location = New System.Drawing.Point(76, 228)
        Me.chkCreateActivity.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkCreateActivity.Name = "chkCreateActivity"
        Me.chkCreateActivity.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCreateActivity.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.chkCreateActivity.Properties.Appearance.Options.UseBackColor = True
        Me.chkCreateActivity.Properties.Appearance.Options.UseFont = True
        Me.chkCreateActivity.Properties.Caption = "Create Activity"
        Me.chkCreateActivity.Size = New System.Drawing.Size(178, 20)
        Me.chkCreateActivity.TabIndex = 6
        '
        'lblDailySend
        '
        Me.lblDailySend.AutoSize = True
        Me.lblDailySend.BackColor = System.Drawing.Color.White
        Me.lblDailySend.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDailySend.Location = New System.Drawing.Point(16, 82)
        Me.lblDailySend.Name = "lblDailySend"
        Me.lblDailySend.Size = New System.Drawing.Size(38, 14)
        Me.lblDailySend.TabIndex = 366
        Me.lblDailySend.Text = "Email"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(8, 644)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(299, 26)
        Me.btnSave.TabIndex = 298
        Me.btnSave.Text = "Reset Alert "
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lblHelp
        '
        Me.lblHelp.AutoSize = True
        Me.lblHelp.BackColor = System.Drawing.Color.White
        Me.lblHelp.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblHelp.Location = New System.Drawing.Point(26, 35)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(263, 23)
        Me.lblHelp.TabIndex = 382
        Me.lblHelp.Text = "Email to users."
        '
        'usrReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblHelp)
        Me.Controls.Add(Me.pnlOptions)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "usrReportOptions"
        Me.Size = New System.Drawing.Size(310, 619)
        Me.pnlOptions.ResumeLayout(False)
        Me.pnlOptions.PerformLayout()
        Me.pnlEmailDetails.ResumeLayout(False)
        Me.pnlEmailDetails.PerformLayout()
        CType(Me.chkSupressDetails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSupressHeader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlActivityDetails.ResumeLayout(False)
        CType(Me.chkSendEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCreateActivity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EMAILRadAsBody As System.Windows.Forms.RadioButton
    Friend WithEvents EMAILRadAsAttachment As System.Windows.Forms.RadioButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cboOutputTypes As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents chkSupressDetails As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSupressHeader As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboActivityPriority As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboScheduledFor As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents cboActivityType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkSendEmail As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCreateActivity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlOptions As Global.Gallanex.Common.Classes.CustomControls.PanelRoundedGallanex
    Friend WithEvents pnlEmailDetails As Panel
    Friend WithEvents pnlActivityDetails As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents Label6 As Label
    Private WithEvents txtRegarding As BaseControlUICharacter
    Friend WithEvents btnSave As Button
    Friend WithEvents lblHelp As Label
    Friend WithEvents UsrTaskScheduleOptions1 As usrTaskScheduleOptions
    Friend WithEvents Label2 As Label
    Friend WithEvents lblDailySend As Label
End Class
