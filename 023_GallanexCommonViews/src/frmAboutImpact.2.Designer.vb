Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpact))
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem8 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem9 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem10 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem11 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.imgTabIndicatorIcons.Images.SetKeyName(8, "tb_12_Circle_GreenInvert.png")
        Me.imgTabIndicatorIcons.Images.SetKeyName(9, "tb_12_Circle_YellowInvert.png")
        Me.imgTabButtons.ImageStream = CType(resources.GetObject("imgTabButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTabButtons.TransparentColor = System.Drawing.Color.Magenta
        Me.imgTabButtons.Images.SetKeyName(0, "new.bmp")
        Me.imgTabButtons.Images.SetKeyName(1, "edit.bmp")
        Me.imgTabButtons.Images.SetKeyName(2, "Delete.bmp")
        Me.ImageListGeneric.ImageStream = CType(resources.GetObject("ImageListGeneric.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListGeneric.TransparentColor = System.Drawing.Color.Empty
        Me.ImageListGeneric.Images.SetKeyName(0, "Rep_Printer.png")
        Me.ImageListGeneric.Images.SetKeyName(1, "Rep_Clock.png")
        Me.ImageListGeneric.Images.SetKeyName(2, "Rep_Attachment.png")
        Me.ImageListGeneric.Images.SetKeyName(3, "Rep_Email.png")
        Me.ImageListGeneric.Images.SetKeyName(4, "Rep_Html_Files.png")
        Me.ImageListGeneric.Images.SetKeyName(5, "Rep_PDF_Files.png")
        Me.ImageListGeneric.Images.SetKeyName(6, "Rep_XML_Files.png")
        Me.ImageListGeneric.Images.SetKeyName(7, "Rep_Test_Email.png")
        Me.ImageListGeneric.Images.SetKeyName(8, "Rep_Options.png")
        Me.ImageListGeneric.Images.SetKeyName(9, "Rep_Email_Options.png")
        Me.imgTemplateTypes.ImageStream = CType(resources.GetObject("imgTemplateTypes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTemplateTypes.TransparentColor = System.Drawing.Color.Empty
        Me.imgTemplateTypes.Images.SetKeyName(0, "template_Project.png")
        Me.imgTemplateTypes.Images.SetKeyName(1, "template_View.png")
        Me.imgTemplateTypes.Images.SetKeyName(2, "template_Table.png")
        Me.imgTemplateTypes.Images.SetKeyName(3, "template_Repx.png")
        Me.imgTemplateTypes.Images.SetKeyName(4, "template_Chart.png")
        Me.imgTemplateTypes.Images.SetKeyName(5, "template_Pivot.png")
        Me.imgTemplateTypes.Images.SetKeyName(6, "template_Utilities.png")
        Me.imgTemplateTypes.Images.SetKeyName(7, "template_3rdParty.png")
        Me.imgListBoxes.ImageStream = CType(resources.GetObject("imgListBoxes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListBoxes.TransparentColor = System.Drawing.Color.Magenta
        Me.imgListBoxes.Images.SetKeyName(0, "tb_DataForm.png")
        Me.imgHistoryButtons.ImageStream = CType(resources.GetObject("imgHistoryButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgHistoryButtons.TransparentColor = System.Drawing.Color.Transparent
        Me.imgHistoryButtons.Images.SetKeyName(0, "CircleRed.bmp")
        Me.imgHistoryButtons.Images.SetKeyName(1, "CircleYellow.bmp")
        Me.imgHistoryButtons.Images.SetKeyName(2, "CircleGreen.bmp")
        Me.imgHistoryButtons.Images.SetKeyName(3, "CircleBlue.bmp")
        Me.imgHistoryButtons.Images.SetKeyName(4, "CircleGrey.bmp")
        Me.imgHistoryButtons.Images.SetKeyName(5, "CircleWhite.bmp")
        Me.imgTabListNav.ImageStream = CType(resources.GetObject("imgTabListNav.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTabListNav.TransparentColor = System.Drawing.Color.Fuchsia
        Me.imgTabListNav.Images.SetKeyName(0, "About.bmp")
        Me.imgTabListNav.Images.SetKeyName(1, "ColorPaintBrush.bmp")
        Me.imgTabListNav.Images.SetKeyName(2, "Layouts.bmp")
        Me.imgTabListNav.Images.SetKeyName(3, "General.bmp")
        Me.imgTabListNav.Images.SetKeyName(4, "Projects.jpg")
        Me.imgTabListNav.Images.SetKeyName(5, "Columns.bmp")
        Me.imgTabListNav.Images.SetKeyName(6, "Help16.bmp")
        Me.imgTabListNav.Images.SetKeyName(7, "TimeLine.bmp")
        Me.imgTabListNav.Images.SetKeyName(8, "scheduling.bmp")
        Me.imgTabListNav.Images.SetKeyName(9, "Appointment_InvitationGreenCircle.bmp")
        Me.imgTabListNav.Images.SetKeyName(10, "Columns.bmp")
        Me.imgTabListNav.Images.SetKeyName(11, "account.gif")
        'TabOther
        Me.TabOther.Controls.Add(Me.pnlOther)
        Me.TabOther.Name = "TabOther"
        Me.TabOther.Size = New System.Drawing.Size(695, 518)
        Me.TabOther.Text = "  Other"
        'pnlOther
        Me.pnlOther.BackColor = System.Drawing.Color.White
        Me.pnlOther.Controls.Add(Me.chkColorLookupAdd)
        Me.pnlOther.Controls.Add(Me.edtSearchColor)
        Me.pnlOther.Controls.Add(Me.chkColorLookupColumn)
        Me.pnlOther.Controls.Add(Me.UiChkAutoSync)
        Me.pnlOther.Controls.Add(Me.Panel6)
        Me.pnlOther.Controls.Add(Me.Label20)
        Me.pnlOther.Controls.Add(Me.uiChkAllShortCutKeys)
        Me.pnlOther.Controls.Add(Me.Panel50)
        Me.pnlOther.Controls.Add(Me.Label4)
        Me.pnlOther.Controls.Add(Me.lblTimerInterval)
        Me.pnlOther.Controls.Add(Me.chkAutoRefresh)
        Me.pnlOther.Controls.Add(Me.uitbarTimerInterval)
        Me.pnlOther.Controls.Add(Me.radStartupNone)
        Me.pnlOther.Controls.Add(Me.chkDetailTabsEnhancedv12)
        Me.pnlOther.Controls.Add(Me.Label2)
        Me.pnlOther.Controls.Add(Me.radStartupLast)
        Me.pnlOther.Controls.Add(Me.Panel48)
        Me.pnlOther.Controls.Add(Me.cboRememberView)
        Me.pnlOther.Controls.Add(Me.radStartupSelected)
        Me.pnlOther.Controls.Add(Me.UiChkNewViewWizard)
        Me.pnlOther.Controls.Add(Me.Panel54)
        Me.pnlOther.Controls.Add(Me.UiChkbxCanUsersCustomizeColumnCaptions)
        Me.pnlOther.Controls.Add(Me.UiChkExtendedPickerForm)
        Me.pnlOther.Controls.Add(Me.UiChkBigEasySwitch)
        Me.pnlOther.Controls.Add(Me.cboAttachContact)
        Me.pnlOther.Controls.Add(Me.UiChkbxPhoneButtonSwitch)
        Me.pnlOther.Controls.Add(Me.cboRunReportMode)
        Me.pnlOther.Controls.Add(Me.UiChkbxUseDynamicMemberships)
        Me.pnlOther.Controls.Add(Me.Label11)
        Me.pnlOther.Controls.Add(Me.Panel46)
        Me.pnlOther.Controls.Add(Me.Panel16)
        Me.pnlOther.Controls.Add(Me.UiChkbxSpelling)
        Me.pnlOther.Controls.Add(Me.UiChkUseCategory)
        Me.pnlOther.Controls.Add(Me.cboReportViewStyle)
        Me.pnlOther.Controls.Add(Me.cboEditDetails)
        Me.pnlOther.Controls.Add(Me.cboEditListViewOpen)
        Me.pnlOther.Controls.Add(Me.cboFieldsOppOptions)
        Me.pnlOther.Controls.Add(Me.cboAttachCompany)
        Me.pnlOther.Controls.Add(Me.Label1)
        Me.pnlOther.Controls.Add(Me.UiChkSeriesMaster)
        Me.pnlOther.Controls.Add(Me.Label3)
        Me.pnlOther.Controls.Add(Me.UiChkAttachCurrentContact)
        Me.pnlOther.Controls.Add(Me.Panel52)
        Me.pnlOther.Controls.Add(Me.UiChkSeriesMasterDocument)
        Me.pnlOther.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOther.Location = New System.Drawing.Point(0, 0)
        Me.pnlOther.Name = "pnlOther"
        Me.pnlOther.Size = New System.Drawing.Size(695, 518)
        Me.pnlOther.TabIndex = 0
        'chkColorLookupAdd
        Me.chkColorLookupAdd.Enabled = False
        Me.chkColorLookupAdd.Location = New System.Drawing.Point(414, 75)
        Me.chkColorLookupAdd.Name = "chkColorLookupAdd"
        Me.chkColorLookupAdd.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkColorLookupAdd.Properties.Appearance.Options.UseBackColor = True
        Me.chkColorLookupAdd.Properties.Caption = "Add column from the current search"
        Me.chkColorLookupAdd.Size = New System.Drawing.Size(200, 20)
        Me.chkColorLookupAdd.TabIndex = 265
        'edtSearchColor
        Me.edtSearchColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtSearchColor.EditValue = System.Drawing.Color.Empty
        Me.edtSearchColor.Location = New System.Drawing.Point(618, 51)
        Me.edtSearchColor.Name = "edtSearchColor"
        Me.edtSearchColor.Properties.AutoHeight = False
        Me.edtSearchColor.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.edtSearchColor.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.edtSearchColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtSearchColor.Size = New System.Drawing.Size(63, 23)
        Me.edtSearchColor.TabIndex = 264
        'chkColorLookupColumn
        Me.chkColorLookupColumn.Location = New System.Drawing.Point(414, 53)
        Me.chkColorLookupColumn.Name = "chkColorLookupColumn"
        Me.chkColorLookupColumn.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkColorLookupColumn.Properties.Appearance.Options.UseBackColor = True
        Me.chkColorLookupColumn.Properties.Caption = "Color column from the current search"
        Me.chkColorLookupColumn.Size = New System.Drawing.Size(200, 20)
        Me.chkColorLookupColumn.TabIndex = 261
        'UiChkAutoSync
        Me.UiChkAutoSync.Location = New System.Drawing.Point(355, 250)
        Me.UiChkAutoSync.Name = "UiChkAutoSync"
        Me.UiChkAutoSync.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkAutoSync.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkAutoSync.Properties.Caption = "Automatically Sync when opening a remote Database"
        Me.UiChkAutoSync.Size = New System.Drawing.Size(315, 20)
        Me.UiChkAutoSync.TabIndex = 260
        'Panel6
        Me.Panel6.Controls.Add(Me.Panel45)
        Me.Panel6.Controls.Add(Me.LabelControl36)
        Me.Panel6.Location = New System.Drawing.Point(352, 211)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(303, 27)
        Me.Panel6.TabIndex = 259
        'Panel45
        Me.Panel45.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel45.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel45.Location = New System.Drawing.Point(0, 25)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(303, 2)
        Me.Panel45.TabIndex = 238
        'LabelControl36
        Me.LabelControl36.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl36.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl36.Appearance.Options.UseBackColor = True
        Me.LabelControl36.Appearance.Options.UseFont = True
        Me.LabelControl36.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl36.Name = "LabelControl36"
        Me.LabelControl36.Size = New System.Drawing.Size(169, 16)
        Me.LabelControl36.TabIndex = 236
        Me.LabelControl36.Text = "Remote Database Options"
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(62, 470)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(132, 13)
        Me.Label20.TabIndex = 258
        Me.Label20.Tag = ""
        Me.Label20.Text = "( Requires restarting Act )"
        Me.Label20.Visible = False
        'uiChkAllShortCutKeys
        Me.uiChkAllShortCutKeys.Location = New System.Drawing.Point(42, 449)
        Me.uiChkAllShortCutKeys.Name = "uiChkAllShortCutKeys"
        Me.uiChkAllShortCutKeys.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.uiChkAllShortCutKeys.Properties.Appearance.Options.UseBackColor = True
        Me.uiChkAllShortCutKeys.Properties.Caption = "Allow Impact to use the Cut / Copy / Paste keys"
        Me.uiChkAllShortCutKeys.Size = New System.Drawing.Size(311, 20)
        Me.uiChkAllShortCutKeys.TabIndex = 257
        Me.uiChkAllShortCutKeys.Visible = False
        'Panel50
        Me.Panel50.Controls.Add(Me.Panel51)
        Me.Panel50.Controls.Add(Me.LabelControl6)
        Me.Panel50.Location = New System.Drawing.Point(352, 417)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(303, 27)
        Me.Panel50.TabIndex = 256
        'Panel51
        Me.Panel51.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel51.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel51.Location = New System.Drawing.Point(0, 25)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(303, 2)
        Me.Panel51.TabIndex = 238
        'LabelControl6
        Me.LabelControl6.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl6.Appearance.Options.UseBackColor = True
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(81, 16)
        Me.LabelControl6.TabIndex = 236
        Me.LabelControl6.Text = "Misc Options"
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(34, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 13)
        Me.Label4.TabIndex = 135
        Me.Label4.Tag = ""
        Me.Label4.Text = "Add Opportunity View"
        'lblTimerInterval
        Me.lblTimerInterval.BackColor = System.Drawing.Color.Transparent
        Me.lblTimerInterval.ForeColor = System.Drawing.Color.Gray
        Me.lblTimerInterval.Location = New System.Drawing.Point(504, 472)
        Me.lblTimerInterval.Name = "lblTimerInterval"
        Me.lblTimerInterval.Size = New System.Drawing.Size(94, 11)
        Me.lblTimerInterval.TabIndex = 245
        Me.lblTimerInterval.Text = "15 Minutes"
        Me.lblTimerInterval.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'chkAutoRefresh
        Me.chkAutoRefresh.Location = New System.Drawing.Point(377, 471)
        Me.chkAutoRefresh.Name = "chkAutoRefresh"
        Me.chkAutoRefresh.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoRefresh.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoRefresh.Properties.Caption = "Auto Refresh Every "
        Me.chkAutoRefresh.Size = New System.Drawing.Size(132, 20)
        Me.chkAutoRefresh.TabIndex = 15
        'uitbarTimerInterval
        Me.uitbarTimerInterval.BackColor = System.Drawing.Color.Transparent
        Me.uitbarTimerInterval.Location = New System.Drawing.Point(501, 482)
        Me.uitbarTimerInterval.Maximum = 30
        Me.uitbarTimerInterval.Name = "uitbarTimerInterval"
        Me.uitbarTimerInterval.Size = New System.Drawing.Size(176, 25)
        Me.uitbarTimerInterval.TabIndex = 16
        Me.uitbarTimerInterval.TickStyle = System.Windows.Forms.TickStyle.None
        Me.uitbarTimerInterval.Value = 15
        'radStartupNone
        Me.radStartupNone.AutoSize = True
        Me.radStartupNone.Checked = True
        Me.radStartupNone.Location = New System.Drawing.Point(42, 335)
        Me.radStartupNone.Name = "radStartupNone"
        Me.radStartupNone.Size = New System.Drawing.Size(178, 17)
        Me.radStartupNone.TabIndex = 3
        Me.radStartupNone.TabStop = True
        Me.radStartupNone.Text = "Go to ACT! default startup view"
        Me.radStartupNone.UseVisualStyleBackColor = True
        'chkDetailTabsEnhancedv12
        Me.chkDetailTabsEnhancedv12.Location = New System.Drawing.Point(146, 495)
        Me.chkDetailTabsEnhancedv12.Name = "chkDetailTabsEnhancedv12"
        Me.chkDetailTabsEnhancedv12.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.chkDetailTabsEnhancedv12.Properties.Appearance.Options.UseBackColor = True
        Me.chkDetailTabsEnhancedv12.Properties.Caption = "Add images to tabs"
        Me.chkDetailTabsEnhancedv12.Size = New System.Drawing.Size(128, 20)
        Me.chkDetailTabsEnhancedv12.TabIndex = 246
        Me.chkDetailTabsEnhancedv12.Visible = False
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(34, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(143, 13)
        Me.Label2.TabIndex = 130
        Me.Label2.Text = "Edit a record in 'Details View'"
        'radStartupLast
        Me.radStartupLast.AutoSize = True
        Me.radStartupLast.Location = New System.Drawing.Point(42, 358)
        Me.radStartupLast.Name = "radStartupLast"
        Me.radStartupLast.Size = New System.Drawing.Size(154, 17)
        Me.radStartupLast.TabIndex = 4
        Me.radStartupLast.Text = "Go to the last view opened"
        Me.radStartupLast.UseVisualStyleBackColor = True
        'Panel48
        Me.Panel48.Controls.Add(Me.Panel49)
        Me.Panel48.Controls.Add(Me.LabelControl38)
        Me.Panel48.Location = New System.Drawing.Point(21, 301)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(310, 27)
        Me.Panel48.TabIndex = 252
        'Panel49
        Me.Panel49.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel49.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel49.Location = New System.Drawing.Point(0, 25)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(310, 2)
        Me.Panel49.TabIndex = 238
        'LabelControl38
        Me.LabelControl38.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl38.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl38.Appearance.Options.UseBackColor = True
        Me.LabelControl38.Appearance.Options.UseFont = True
        Me.LabelControl38.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl38.Name = "LabelControl38"
        Me.LabelControl38.Size = New System.Drawing.Size(103, 16)
        Me.LabelControl38.TabIndex = 236
        Me.LabelControl38.Text = "Startup Options"
        'cboRememberView
        Me.cboRememberView.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDown
        Me.cboRememberView.Location = New System.Drawing.Point(132, 379)
        Me.cboRememberView.Name = "cboRememberView"
        Me.cboRememberView.Size = New System.Drawing.Size(196, 21)
        Me.cboRememberView.TabIndex = 251
        'radStartupSelected
        Me.radStartupSelected.AutoSize = True
        Me.radStartupSelected.Location = New System.Drawing.Point(42, 381)
        Me.radStartupSelected.Name = "radStartupSelected"
        Me.radStartupSelected.Size = New System.Drawing.Size(87, 17)
        Me.radStartupSelected.TabIndex = 5
        Me.radStartupSelected.Text = "Always go to"
        Me.radStartupSelected.UseVisualStyleBackColor = True
        'UiChkNewViewWizard
        Me.UiChkNewViewWizard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiChkNewViewWizard.Location = New System.Drawing.Point(470, 138)
        Me.UiChkNewViewWizard.Name = "UiChkNewViewWizard"
        Me.UiChkNewViewWizard.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkNewViewWizard.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkNewViewWizard.Properties.Caption = "Hide the ""Impact Template"" navbar icon. "
        Me.UiChkNewViewWizard.Size = New System.Drawing.Size(223, 20)
        Me.UiChkNewViewWizard.TabIndex = 180
        'Panel54
        Me.Panel54.Controls.Add(Me.Panel55)
        Me.Panel54.Controls.Add(Me.LabelControl41)
        Me.Panel54.Location = New System.Drawing.Point(352, 301)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(303, 27)
        Me.Panel54.TabIndex = 243
        'Panel55
        Me.Panel55.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel55.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel55.Location = New System.Drawing.Point(0, 25)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(303, 2)
        Me.Panel55.TabIndex = 238
        'LabelControl41
        Me.LabelControl41.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl41.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl41.Appearance.Options.UseBackColor = True
        Me.LabelControl41.Appearance.Options.UseFont = True
        Me.LabelControl41.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl41.Name = "LabelControl41"
        Me.LabelControl41.Size = New System.Drawing.Size(84, 16)
        Me.LabelControl41.TabIndex = 236
        Me.LabelControl41.Text = "View Options"
        'UiChkbxCanUsersCustomizeColumnCaptions
        Me.UiChkbxCanUsersCustomizeColumnCaptions.Location = New System.Drawing.Point(369, 381)
        Me.UiChkbxCanUsersCustomizeColumnCaptions.Name = "UiChkbxCanUsersCustomizeColumnCaptions"
        Me.UiChkbxCanUsersCustomizeColumnCaptions.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxCanUsersCustomizeColumnCaptions.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkbxCanUsersCustomizeColumnCaptions.Properties.Caption = "Allow users to customize the column captions ( requires restart)"
        Me.UiChkbxCanUsersCustomizeColumnCaptions.Size = New System.Drawing.Size(332, 20)
        Me.UiChkbxCanUsersCustomizeColumnCaptions.TabIndex = 13
        'UiChkExtendedPickerForm
        Me.UiChkExtendedPickerForm.Location = New System.Drawing.Point(37, 183)
        Me.UiChkExtendedPickerForm.Name = "UiChkExtendedPickerForm"
        Me.UiChkExtendedPickerForm.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkExtendedPickerForm.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkExtendedPickerForm.Properties.Caption = "Use the extended Contact picker when adding to a custom table record"
        Me.UiChkExtendedPickerForm.Size = New System.Drawing.Size(389, 20)
        Me.UiChkExtendedPickerForm.TabIndex = 127
        'UiChkBigEasySwitch
        Me.UiChkBigEasySwitch.Location = New System.Drawing.Point(377, 449)
        Me.UiChkBigEasySwitch.Name = "UiChkBigEasySwitch"
        Me.UiChkBigEasySwitch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkBigEasySwitch.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkBigEasySwitch.Properties.Caption = "Hide the ""Big Easy"" Toolbar"
        Me.UiChkBigEasySwitch.Size = New System.Drawing.Size(161, 20)
        Me.UiChkBigEasySwitch.TabIndex = 14
        'cboAttachContact
        Me.cboAttachContact.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDown
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.IsSeparator = False
        UiComboBoxItem1.Text = "Do not attach contacts"
        UiComboBoxItem1.Value = "Do not attach contacts"
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.IsSeparator = False
        UiComboBoxItem2.Text = "Attach contacts attached to the opportunity"
        UiComboBoxItem2.Value = "Attach contacts attached to the opportunity"
        Me.cboAttachContact.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2})
        Me.cboAttachContact.Location = New System.Drawing.Point(186, 132)
        Me.cboAttachContact.Name = "cboAttachContact"
        Me.cboAttachContact.Size = New System.Drawing.Size(205, 21)
        Me.cboAttachContact.TabIndex = 3
        'UiChkbxPhoneButtonSwitch
        Me.UiChkbxPhoneButtonSwitch.EditValue = True
        Me.UiChkbxPhoneButtonSwitch.Location = New System.Drawing.Point(369, 358)
        Me.UiChkbxPhoneButtonSwitch.Name = "UiChkbxPhoneButtonSwitch"
        Me.UiChkbxPhoneButtonSwitch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxPhoneButtonSwitch.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkbxPhoneButtonSwitch.Properties.Caption = "Add buttons to phone fields to access the record history form."
        Me.UiChkbxPhoneButtonSwitch.Size = New System.Drawing.Size(320, 20)
        Me.UiChkbxPhoneButtonSwitch.TabIndex = 12
        'cboRunReportMode
        Me.cboRunReportMode.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDown
        Me.cboRunReportMode.Location = New System.Drawing.Point(132, 494)
        Me.cboRunReportMode.Name = "cboRunReportMode"
        Me.cboRunReportMode.Size = New System.Drawing.Size(167, 21)
        Me.cboRunReportMode.TabIndex = 7
        Me.cboRunReportMode.Visible = False
        'UiChkbxUseDynamicMemberships
        Me.UiChkbxUseDynamicMemberships.Location = New System.Drawing.Point(37, 158)
        Me.UiChkbxUseDynamicMemberships.Name = "UiChkbxUseDynamicMemberships"
        Me.UiChkbxUseDynamicMemberships.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxUseDynamicMemberships.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkbxUseDynamicMemberships.Properties.Caption = "Get contact's dynamic Company and Group memberships ( OFF for the company the con" &
    "tact is directly attached to)"
        Me.UiChkbxUseDynamicMemberships.Size = New System.Drawing.Size(613, 20)
        Me.UiChkbxUseDynamicMemberships.TabIndex = 6
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(54, 497)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(69, 13)
        Me.Label11.TabIndex = 132
        Me.Label11.Text = "Run Report :"
        Me.Label11.Visible = False
        'Panel46
        Me.Panel46.Controls.Add(Me.Panel47)
        Me.Panel46.Controls.Add(Me.LabelControl37)
        Me.Panel46.Location = New System.Drawing.Point(21, 417)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(303, 27)
        Me.Panel46.TabIndex = 241
        'Panel47
        Me.Panel47.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel47.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel47.Location = New System.Drawing.Point(0, 25)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(303, 2)
        Me.Panel47.TabIndex = 238
        'LabelControl37
        Me.LabelControl37.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl37.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl37.Appearance.Options.UseBackColor = True
        Me.LabelControl37.Appearance.Options.UseFont = True
        Me.LabelControl37.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl37.Name = "LabelControl37"
        Me.LabelControl37.Size = New System.Drawing.Size(92, 16)
        Me.LabelControl37.TabIndex = 236
        Me.LabelControl37.Text = "Shortcut Keys"
        'Panel16
        Me.Panel16.Controls.Add(Me.Panel17)
        Me.Panel16.Controls.Add(Me.LabelControl23)
        Me.Panel16.Location = New System.Drawing.Point(20, 20)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(680, 27)
        Me.Panel16.TabIndex = 239
        'Panel17
        Me.Panel17.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel17.Location = New System.Drawing.Point(0, 25)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(680, 2)
        Me.Panel17.TabIndex = 238
        'LabelControl23
        Me.LabelControl23.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl23.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl23.Appearance.Options.UseBackColor = True
        Me.LabelControl23.Appearance.Options.UseFont = True
        Me.LabelControl23.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl23.Name = "LabelControl23"
        Me.LabelControl23.Size = New System.Drawing.Size(174, 16)
        Me.LabelControl23.TabIndex = 236
        Me.LabelControl23.Text = "Adding and Editing records"
        'UiChkbxSpelling
        Me.UiChkbxSpelling.Enabled = False
        Me.UiChkbxSpelling.Location = New System.Drawing.Point(501, 138)
        Me.UiChkbxSpelling.Name = "UiChkbxSpelling"
        Me.UiChkbxSpelling.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxSpelling.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkbxSpelling.Properties.Caption = "Spelling - Auto correct"
        Me.UiChkbxSpelling.Size = New System.Drawing.Size(132, 20)
        Me.UiChkbxSpelling.TabIndex = 3
        Me.UiChkbxSpelling.TabStop = False
        Me.UiChkbxSpelling.Visible = False
        'UiChkUseCategory
        Me.UiChkUseCategory.Location = New System.Drawing.Point(37, 484)
        Me.UiChkUseCategory.Name = "UiChkUseCategory"
        Me.UiChkUseCategory.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkUseCategory.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkUseCategory.Properties.Caption = "Group reports :"
        Me.UiChkUseCategory.Size = New System.Drawing.Size(100, 20)
        Me.UiChkUseCategory.TabIndex = 123
        Me.UiChkUseCategory.Visible = False
        'cboReportViewStyle
        Me.cboReportViewStyle.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDown
        UiComboBoxItem7.FormatStyle.Alpha = 0
        UiComboBoxItem7.IsSeparator = False
        UiComboBoxItem7.Text = "Append reports to the bottom"
        UiComboBoxItem7.Value = "Append reports to the bottom"
        UiComboBoxItem8.FormatStyle.Alpha = 0
        UiComboBoxItem8.IsSeparator = False
        UiComboBoxItem8.Text = "Replace the native reports view "
        UiComboBoxItem8.Value = "Replace the native reports view "
        Me.cboReportViewStyle.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem7, UiComboBoxItem8})
        Me.cboReportViewStyle.Location = New System.Drawing.Point(143, 487)
        Me.cboReportViewStyle.Name = "cboReportViewStyle"
        Me.cboReportViewStyle.Size = New System.Drawing.Size(167, 21)
        Me.cboReportViewStyle.TabIndex = 6
        Me.cboReportViewStyle.Visible = False
        'cboEditDetails
        Me.cboEditDetails.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDown
        UiComboBoxItem3.FormatStyle.Alpha = 0
        UiComboBoxItem3.IsSeparator = False
        UiComboBoxItem3.Text = "Must 'Save and Close'"
        UiComboBoxItem3.Value = "Must 'Save and Close'"
        UiComboBoxItem4.FormatStyle.Alpha = 0
        UiComboBoxItem4.IsSeparator = False
        UiComboBoxItem4.Text = "User can navigate"
        UiComboBoxItem4.Value = "User can navigate"
        Me.cboEditDetails.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem3, UiComboBoxItem4})
        Me.cboEditDetails.Location = New System.Drawing.Point(186, 79)
        Me.cboEditDetails.Name = "cboEditDetails"
        Me.cboEditDetails.Size = New System.Drawing.Size(150, 21)
        Me.cboEditDetails.TabIndex = 1
        'cboEditListViewOpen
        Me.cboEditListViewOpen.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDown
        UiComboBoxItem5.FormatStyle.Alpha = 0
        UiComboBoxItem5.IsSeparator = False
        UiComboBoxItem5.Text = "Must 'Save and Close"
        UiComboBoxItem5.Value = "Must 'Save and Close"
        UiComboBoxItem6.FormatStyle.Alpha = 0
        UiComboBoxItem6.IsSeparator = False
        UiComboBoxItem6.Text = "User can navigate"
        UiComboBoxItem6.Value = "User can navigate"
        Me.cboEditListViewOpen.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem5, UiComboBoxItem6})
        Me.cboEditListViewOpen.Location = New System.Drawing.Point(186, 53)
        Me.cboEditListViewOpen.Name = "cboEditListViewOpen"
        Me.cboEditListViewOpen.Size = New System.Drawing.Size(150, 21)
        Me.cboEditListViewOpen.TabIndex = 0
        'cboFieldsOppOptions
        Me.cboFieldsOppOptions.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDown
        Me.cboFieldsOppOptions.Enabled = False
        Me.cboFieldsOppOptions.Location = New System.Drawing.Point(490, 127)
        Me.cboFieldsOppOptions.Name = "cboFieldsOppOptions"
        Me.cboFieldsOppOptions.Size = New System.Drawing.Size(101, 21)
        Me.cboFieldsOppOptions.TabIndex = 3
        Me.cboFieldsOppOptions.Visible = False
        'cboAttachCompany
        Me.cboAttachCompany.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDown
        UiComboBoxItem9.FormatStyle.Alpha = 0
        UiComboBoxItem9.IsSeparator = False
        UiComboBoxItem9.Text = "Do not attach contact's company"
        UiComboBoxItem9.Value = "Do not attach contact's company"
        UiComboBoxItem10.FormatStyle.Alpha = 0
        UiComboBoxItem10.IsSeparator = False
        UiComboBoxItem10.Text = "Attach only the primary company"
        UiComboBoxItem10.Value = "Attach only the primary company"
        UiComboBoxItem11.FormatStyle.Alpha = 0
        UiComboBoxItem11.IsSeparator = False
        UiComboBoxItem11.Text = "Attach alll companies the contact is attached to"
        UiComboBoxItem11.Value = "Attach alll companies the contact is attached to"
        Me.cboAttachCompany.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem9, UiComboBoxItem10, UiComboBoxItem11})
        Me.cboAttachCompany.Location = New System.Drawing.Point(186, 106)
        Me.cboAttachCompany.Name = "cboAttachCompany"
        Me.cboAttachCompany.Size = New System.Drawing.Size(205, 21)
        Me.cboAttachCompany.TabIndex = 2
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(34, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 13)
        Me.Label1.TabIndex = 127
        Me.Label1.Text = "Edit a record in 'List View'"
        'UiChkSeriesMaster
        Me.UiChkSeriesMaster.Location = New System.Drawing.Point(38, 270)
        Me.UiChkSeriesMaster.Name = "UiChkSeriesMaster"
        Me.UiChkSeriesMaster.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkSeriesMaster.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkSeriesMaster.Properties.Caption = "Auto increment the opportunity name field."
        Me.UiChkSeriesMaster.Size = New System.Drawing.Size(228, 20)
        Me.UiChkSeriesMaster.TabIndex = 9
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(34, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 13)
        Me.Label3.TabIndex = 133
        Me.Label3.Tag = ""
        Me.Label3.Text = "Add Contact View"
        'UiChkAttachCurrentContact
        Me.UiChkAttachCurrentContact.Location = New System.Drawing.Point(38, 248)
        Me.UiChkAttachCurrentContact.Name = "UiChkAttachCurrentContact"
        Me.UiChkAttachCurrentContact.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkAttachCurrentContact.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkAttachCurrentContact.Properties.Caption = "Attach current contact when creating a new opportunity."
        Me.UiChkAttachCurrentContact.Size = New System.Drawing.Size(315, 20)
        Me.UiChkAttachCurrentContact.TabIndex = 8
        'Panel52
        Me.Panel52.Controls.Add(Me.Panel53)
        Me.Panel52.Controls.Add(Me.LabelControl40)
        Me.Panel52.Location = New System.Drawing.Point(20, 213)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(311, 27)
        Me.Panel52.TabIndex = 244
        'Panel53
        Me.Panel53.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel53.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel53.Location = New System.Drawing.Point(0, 25)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(311, 2)
        Me.Panel53.TabIndex = 238
        'LabelControl40
        Me.LabelControl40.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl40.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl40.Appearance.Options.UseBackColor = True
        Me.LabelControl40.Appearance.Options.UseFont = True
        Me.LabelControl40.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl40.Name = "LabelControl40"
        Me.LabelControl40.Size = New System.Drawing.Size(131, 16)
        Me.LabelControl40.TabIndex = 236
        Me.LabelControl40.Text = "Opportunity Options"
        'UiChkSeriesMasterDocument
        Me.UiChkSeriesMasterDocument.Enabled = False
        Me.UiChkSeriesMasterDocument.Location = New System.Drawing.Point(470, 109)
        Me.UiChkSeriesMasterDocument.Name = "UiChkSeriesMasterDocument"
        Me.UiChkSeriesMasterDocument.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkSeriesMasterDocument.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkSeriesMasterDocument.Properties.Caption = "Increment when creating a document"
        Me.UiChkSeriesMasterDocument.Size = New System.Drawing.Size(200, 20)
        Me.UiChkSeriesMasterDocument.TabIndex = 2
        Me.UiChkSeriesMasterDocument.Visible = False
        'UiChkbxEmailButtonSwitch
        Me.UiChkbxEmailButtonSwitch.EditValue = True
        Me.UiChkbxEmailButtonSwitch.Enabled = False
        Me.UiChkbxEmailButtonSwitch.Location = New System.Drawing.Point(23, 438)
        Me.UiChkbxEmailButtonSwitch.Name = "UiChkbxEmailButtonSwitch"
        Me.UiChkbxEmailButtonSwitch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxEmailButtonSwitch.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkbxEmailButtonSwitch.Properties.Caption = "Add buttons to email fields"
        Me.UiChkbxEmailButtonSwitch.Size = New System.Drawing.Size(171, 20)
        Me.UiChkbxEmailButtonSwitch.TabIndex = 11
        Me.UiChkbxEmailButtonSwitch.Visible = False
        'Label18
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.ForeColor = System.Drawing.Color.Gray
        Me.Label18.Location = New System.Drawing.Point(509, 57)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(126, 15)
        Me.Label18.TabIndex = 294
        Me.Label18.Text = "Doublclick  to edit"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'lbVisible
        Me.lbVisible.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lbVisible.DisplayMember = "Name"
        Me.lbVisible.ImageList = Me.ImageListNavImpact12
        Me.lbVisible.Location = New System.Drawing.Point(377, 79)
        Me.lbVisible.Name = "lbVisible"
        Me.lbVisible.Size = New System.Drawing.Size(258, 322)
        Me.lbVisible.TabIndex = 293
        Me.lbVisible.ValueMember = "Value"
        'ImageListNavImpact12
        Me.ImageListNavImpact12.ImageStream = CType(resources.GetObject("ImageListNavImpact12.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListNavImpact12.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListNavImpact12.Images.SetKeyName(0, "tb12_Dashboard_32x32.png")
        Me.ImageListNavImpact12.Images.SetKeyName(1, "tb12_Custom_32x32.png")
        Me.ImageListNavImpact12.Images.SetKeyName(2, "tb12_History_32x32.png")
        Me.ImageListNavImpact12.Images.SetKeyName(3, "tb12_Note_32x32.png")
        Me.ImageListNavImpact12.Images.SetKeyName(4, "tb12_calendar_32x32.png")
        Me.ImageListNavImpact12.Images.SetKeyName(5, "tb12_Company_32x32.png")
        Me.ImageListNavImpact12.Images.SetKeyName(6, "tb12_Customer_32x32.png")
        Me.ImageListNavImpact12.Images.SetKeyName(7, "tb12_Find_32x32.png")
        Me.ImageListNavImpact12.Images.SetKeyName(8, "tb12_Group_32x32.png")
        Me.ImageListNavImpact12.Images.SetKeyName(9, "tb12_Opportunity_32x32.png")
        Me.ImageListNavImpact12.Images.SetKeyName(10, "tb12_Report_32x32.png")
        Me.ImageListNavImpact12.Images.SetKeyName(11, "tb12_Task_32x32.png")
        Me.ImageListNavImpact12.Images.SetKeyName(12, "tb12_Products_32x32.png")
        Me.ImageListNavImpact12.Images.SetKeyName(13, "tb12_Custom_32x32.png")
        'Label12
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(377, 57)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(150, 15)
        Me.Label12.TabIndex = 292
        Me.Label12.Text = "Custom Views"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'pnlViewNames
        Me.pnlViewNames.Controls.Add(Me.btnImageHistory)
        Me.pnlViewNames.Controls.Add(Me.btnImageNotes)
        Me.pnlViewNames.Controls.Add(Me.btnImageProducts)
        Me.pnlViewNames.Controls.Add(Me.btnImageContact)
        Me.pnlViewNames.Controls.Add(Me.btnImageTask)
        Me.pnlViewNames.Controls.Add(Me.btnImageOpp)
        Me.pnlViewNames.Controls.Add(Me.btnImageCalender)
        Me.pnlViewNames.Controls.Add(Me.btnImageGroup)
        Me.pnlViewNames.Controls.Add(Me.btnImageCompany)
        Me.pnlViewNames.Location = New System.Drawing.Point(30, 79)
        Me.pnlViewNames.Name = "pnlViewNames"
        Me.pnlViewNames.Size = New System.Drawing.Size(288, 192)
        Me.pnlViewNames.TabIndex = 254
        'btnImageHistory
        Me.btnImageHistory.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnImageHistory.Appearance.Options.UseBackColor = True
        Me.btnImageHistory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImageHistory.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnImageHistory.Enabled = False
        Me.btnImageHistory.ImageOptions.ImageIndex = 2
        Me.btnImageHistory.ImageOptions.ImageList = Me.ImageListNavImpact12
        Me.btnImageHistory.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnImageHistory.Location = New System.Drawing.Point(196, 127)
        Me.btnImageHistory.LookAndFeel.SkinName = "Caramel"
        Me.btnImageHistory.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageHistory.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageHistory.Name = "btnImageHistory"
        Me.btnImageHistory.Size = New System.Drawing.Size(71, 53)
        Me.btnImageHistory.TabIndex = 291
        Me.btnImageHistory.Tag = "HISTORIES"
        Me.btnImageHistory.Text = "Histories"
        'btnImageNotes
        Me.btnImageNotes.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnImageNotes.Appearance.Options.UseBackColor = True
        Me.btnImageNotes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImageNotes.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnImageNotes.Enabled = False
        Me.btnImageNotes.ImageOptions.ImageIndex = 3
        Me.btnImageNotes.ImageOptions.ImageList = Me.ImageListNavImpact12
        Me.btnImageNotes.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnImageNotes.Location = New System.Drawing.Point(106, 127)
        Me.btnImageNotes.LookAndFeel.SkinName = "Caramel"
        Me.btnImageNotes.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageNotes.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageNotes.Name = "btnImageNotes"
        Me.btnImageNotes.Size = New System.Drawing.Size(71, 53)
        Me.btnImageNotes.TabIndex = 290
        Me.btnImageNotes.Tag = "NOTES"
        Me.btnImageNotes.Text = "Notes"
        'btnImageProducts
        Me.btnImageProducts.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnImageProducts.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImageProducts.Appearance.Options.UseBackColor = True
        Me.btnImageProducts.Appearance.Options.UseForeColor = True
        Me.btnImageProducts.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImageProducts.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnImageProducts.Enabled = False
        Me.btnImageProducts.ImageOptions.ImageIndex = 12
        Me.btnImageProducts.ImageOptions.ImageList = Me.ImageListNavImpact12
        Me.btnImageProducts.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnImageProducts.Location = New System.Drawing.Point(16, 127)
        Me.btnImageProducts.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageProducts.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageProducts.Name = "btnImageProducts"
        Me.btnImageProducts.Size = New System.Drawing.Size(71, 53)
        Me.btnImageProducts.TabIndex = 288
        Me.btnImageProducts.Tag = "act-ui://com.act/application/menu/view/opportunitylist"
        Me.btnImageProducts.Text = "Products"
        'btnImageContact
        Me.btnImageContact.ActAsDropDown = False
        Me.btnImageContact.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnImageContact.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImageContact.Appearance.Options.UseBackColor = True
        Me.btnImageContact.Appearance.Options.UseForeColor = True
        Me.btnImageContact.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImageContact.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnImageContact.ImageOptions.ImageIndex = 6
        Me.btnImageContact.ImageOptions.ImageList = Me.ImageListNavImpact12
        Me.btnImageContact.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnImageContact.Location = New System.Drawing.Point(16, 6)
        Me.btnImageContact.LookAndFeel.SkinName = "Caramel"
        Me.btnImageContact.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImageContact.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImageContact.Name = "btnImageContact"
        Me.btnImageContact.Size = New System.Drawing.Size(71, 53)
        Me.btnImageContact.TabIndex = 287
        Me.btnImageContact.Tag = "act-ui://com.act/application/menu/view/contactdetail"
        Me.btnImageContact.Text = "Contact"
        'btnImageTask
        Me.btnImageTask.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnImageTask.Appearance.ForeColor = System.Drawing.Color.DimGray
    End Sub
End Class
