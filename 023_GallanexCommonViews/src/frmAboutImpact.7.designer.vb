Partial Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private Sub InitializeComponentPart7()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpact))
        Dim GridEXDeleted_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.picCloudLeft.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picCloudLeft.TabIndex = 2121
        Me.picCloudLeft.TabStop = False
        Me.lblProductNameBody.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProductNameBody.BackColor = System.Drawing.Color.Transparent
        Me.lblProductNameBody.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductNameBody.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblProductNameBody.Location = New System.Drawing.Point(0, 11)
        Me.lblProductNameBody.Name = "lblProductNameBody"
        Me.lblProductNameBody.Size = New System.Drawing.Size(677, 33)
        Me.lblProductNameBody.TabIndex = 212
        Me.lblProductNameBody.Text = "lblProductNameBody"
        Me.lblProductNameBody.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblImpactVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblImpactVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblImpactVersion.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpactVersion.ForeColor = System.Drawing.Color.Black
        Me.lblImpactVersion.Location = New System.Drawing.Point(0, 49)
        Me.lblImpactVersion.Name = "lblImpactVersion"
        Me.lblImpactVersion.Size = New System.Drawing.Size(677, 23)
        Me.lblImpactVersion.TabIndex = 109
        Me.lblImpactVersion.Text = "Build x.x.x.x"
        Me.lblImpactVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Linkbuild.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linkbuild.BackColor = System.Drawing.Color.Transparent
        Me.Linkbuild.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Linkbuild.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Linkbuild.Location = New System.Drawing.Point(0, 76)
        Me.Linkbuild.Name = "Linkbuild"
        Me.Linkbuild.Size = New System.Drawing.Size(677, 15)
        Me.Linkbuild.TabIndex = 2120
        Me.Linkbuild.TabStop = True
        Me.Linkbuild.Text = "Check for current build"
        Me.Linkbuild.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.blbCloud.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.blbCloud.BackColor = System.Drawing.Color.Transparent
        Me.blbCloud.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.blbCloud.ForeColor = System.Drawing.Color.Black
        Me.blbCloud.Location = New System.Drawing.Point(2, 100)
        Me.blbCloud.Name = "blbCloud"
        Me.blbCloud.Size = New System.Drawing.Size(677, 20)
        Me.blbCloud.TabIndex = 2123
        Me.blbCloud.Text = "Designed for Desktop or Cloud Desktop Computing."
        Me.blbCloud.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.uiBtnAdminPanel.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnAdminPanel.ImageOptions.ImageIndex = 2
        Me.uiBtnAdminPanel.ImageOptions.ImageList = Me.ImageDiagnostics
        Me.uiBtnAdminPanel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.uiBtnAdminPanel.Location = New System.Drawing.Point(523, 369)
        Me.uiBtnAdminPanel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnAdminPanel.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnAdminPanel.Name = "uiBtnAdminPanel"
        Me.uiBtnAdminPanel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnAdminPanel.Size = New System.Drawing.Size(160, 37)
        Me.uiBtnAdminPanel.TabIndex = 2
        Me.uiBtnAdminPanel.Text = "Open Admin Options"
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(40, 219)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(74, 16)
        Me.Label14.TabIndex = 128
        Me.Label14.Text = "Product Key"
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.BackColor = System.Drawing.Color.White
        Me.LinkLabel5.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel5.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.LinkLabel5.Location = New System.Drawing.Point(136, 279)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(151, 16)
        Me.LinkLabel5.TabIndex = 233
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "Manage Subscriptions"
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(40, 412)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 16)
        Me.Label6.TabIndex = 203
        Me.Label6.Text = "System:"
        Me.lblSerialNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSerialNumber.Font = New System.Drawing.Font("Consolas", 14.25!)
        Me.lblSerialNumber.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSerialNumber.Location = New System.Drawing.Point(135, 214)
        Me.lblSerialNumber.Name = "lblSerialNumber"
        Me.lblSerialNumber.Size = New System.Drawing.Size(158, 28)
        Me.lblSerialNumber.TabIndex = 209
        Me.lblSerialNumber.Text = "[ TRIAL MODE ]"
        Me.lblSerialNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lnkRegistration.AutoSize = True
        Me.lnkRegistration.BackColor = System.Drawing.Color.White
        Me.lnkRegistration.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkRegistration.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.lnkRegistration.Location = New System.Drawing.Point(136, 252)
        Me.lnkRegistration.Name = "lnkRegistration"
        Me.lnkRegistration.Size = New System.Drawing.Size(153, 16)
        Me.lnkRegistration.TabIndex = 204
        Me.lnkRegistration.TabStop = True
        Me.lnkRegistration.Text = "Purchase Subscription"
        Me.lblemail.BackColor = System.Drawing.Color.White
        Me.lblemail.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblemail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblemail.Location = New System.Drawing.Point(137, 383)
        Me.lblemail.Name = "lblemail"
        Me.lblemail.Size = New System.Drawing.Size(337, 15)
        Me.lblemail.TabIndex = 207
        Me.lblemail.Text = "lblemail"
        Me.lblServer.BackColor = System.Drawing.Color.White
        Me.lblServer.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblServer.Location = New System.Drawing.Point(137, 433)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(337, 15)
        Me.lblServer.TabIndex = 202
        Me.lblServer.Text = "lblServer"
        Me.btnDeactivate.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnDeactivate.Enabled = False
        Me.btnDeactivate.ImageOptions.ImageIndex = 5
        Me.btnDeactivate.ImageOptions.ImageList = Me.ImageDiagnostics
        Me.btnDeactivate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnDeactivate.Location = New System.Drawing.Point(339, 262)
        Me.btnDeactivate.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnDeactivate.LookAndFeel.UseWindowsXPTheme = True
        Me.btnDeactivate.Name = "btnDeactivate"
        Me.btnDeactivate.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnDeactivate.Size = New System.Drawing.Size(163, 37)
        Me.btnDeactivate.TabIndex = 1
        Me.btnDeactivate.Text = "Remove Product Key"
        Me.lblContact.BackColor = System.Drawing.Color.White
        Me.lblContact.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContact.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblContact.Location = New System.Drawing.Point(137, 363)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(337, 17)
        Me.lblContact.TabIndex = 206
        Me.lblContact.Text = "lblContact"
        Me.btnActivate.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnActivate.Enabled = False
        Me.btnActivate.ImageOptions.ImageIndex = 4
        Me.btnActivate.ImageOptions.ImageList = Me.ImageDiagnostics
        Me.btnActivate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnActivate.Location = New System.Drawing.Point(339, 214)
        Me.btnActivate.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnActivate.LookAndFeel.UseWindowsXPTheme = True
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnActivate.Size = New System.Drawing.Size(163, 37)
        Me.btnActivate.TabIndex = 0
        Me.btnActivate.Text = "Activate Product Key"
        Me.lblOSVerions.BackColor = System.Drawing.Color.White
        Me.lblOSVerions.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOSVerions.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOSVerions.Location = New System.Drawing.Point(137, 412)
        Me.lblOSVerions.Name = "lblOSVerions"
        Me.lblOSVerions.Size = New System.Drawing.Size(337, 17)
        Me.lblOSVerions.TabIndex = 201
        Me.lblOSVerions.Text = "lblOSVerions"
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(40, 363)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 16)
        Me.Label7.TabIndex = 205
        Me.Label7.Text = "Registered to:"
        Me.XtraTabControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.XtraTabControl1.Appearance.Options.UseBackColor = True
        Me.XtraTabControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.XtraTabControl1.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Left
        Me.XtraTabControl1.HeaderOrientation = DevExpress.XtraTab.TabOrientation.Horizontal
        Me.XtraTabControl1.Images = Me.ImageTab
        Me.XtraTabControl1.Location = New System.Drawing.Point(148, 23)
        Me.XtraTabControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.TabTables
        Me.XtraTabControl1.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.XtraTabControl1.Size = New System.Drawing.Size(779, 520)
        Me.XtraTabControl1.TabIndex = 0
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabAbout, Me.TabTables, Me.TabActivities, Me.TabHistory, Me.TabTabIndicator, Me.TabSmartNotes, Me.TabMath, Me.TabOther, Me.TabUndelete, Me.TabSolutions, Me.TabGeoCoding, Me.TabEnhance, Me.TabAutomation, Me.TabCampaigns, Me.TabEmailAssist})
        Me.TabUndelete.Controls.Add(Me.Panel25)
        Me.TabUndelete.Name = "TabUndelete"
        Me.TabUndelete.Size = New System.Drawing.Size(695, 518)
        Me.TabUndelete.Text = "Undelete"
        Me.Panel25.BackColor = System.Drawing.Color.White
        Me.Panel25.Controls.Add(Me.chkUndeleteStatus)
        Me.Panel25.Controls.Add(Me.uiBtnUnDeleteRemove)
        Me.Panel25.Controls.Add(Me.GridEXDeleted)
        Me.Panel25.Controls.Add(Me.uiBtnView)
        Me.Panel25.Controls.Add(Me.uiBtnUnDelete)
        Me.Panel25.Controls.Add(Me.Panel38)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel25.Location = New System.Drawing.Point(0, 0)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(695, 518)
        Me.Panel25.TabIndex = 0
        Me.chkUndeleteStatus.Location = New System.Drawing.Point(439, 489)
        Me.chkUndeleteStatus.Name = "chkUndeleteStatus"
        Me.chkUndeleteStatus.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.chkUndeleteStatus.Properties.Appearance.Options.UseBackColor = True
        Me.chkUndeleteStatus.Properties.Caption = "Track Deleted Contacts"
        Me.chkUndeleteStatus.Size = New System.Drawing.Size(206, 20)
        Me.chkUndeleteStatus.TabIndex = 240
        Me.uiBtnUnDeleteRemove.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnUnDeleteRemove.ImageOptions.Image = CType(resources.GetObject("uiBtnUnDeleteRemove.ImageOptions.Image"), System.Drawing.Image)
        Me.uiBtnUnDeleteRemove.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnUnDeleteRemove.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.uiBtnUnDeleteRemove.Location = New System.Drawing.Point(286, 450)
        Me.uiBtnUnDeleteRemove.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnUnDeleteRemove.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnUnDeleteRemove.Name = "uiBtnUnDeleteRemove"
        Me.uiBtnUnDeleteRemove.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnUnDeleteRemove.Size = New System.Drawing.Size(123, 37)
        Me.uiBtnUnDeleteRemove.TabIndex = 239
        Me.uiBtnUnDeleteRemove.Text = "Remove"
        Me.GridEXDeleted.AllowCardSizing = False
        Me.GridEXDeleted.BackColor = System.Drawing.Color.White
        Me.GridEXDeleted.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.GridEXDeleted.ColumnAutoResize = True
        Me.GridEXDeleted.ControlStyle.HoverBaseColor = System.Drawing.SystemColors.GradientActiveCaption
        GridEXDeleted_DesignTimeLayout.LayoutString = resources.GetString("GridEXDeleted_DesignTimeLayout.LayoutString")
        Me.GridEXDeleted.DesignTimeLayout = GridEXDeleted_DesignTimeLayout
        Me.GridEXDeleted.EmptyRows = True
        Me.GridEXDeleted.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEXDeleted.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXDeleted.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXDeleted.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEXDeleted.GroupByBoxVisible = False
        Me.GridEXDeleted.HeaderFormatStyle.BackColorGradient = System.Drawing.Color.White
        Me.GridEXDeleted.HeaderFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEXDeleted.HeaderFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEXDeleted.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXDeleted.Location = New System.Drawing.Point(20, 65)
        Me.GridEXDeleted.Name = "GridEXDeleted"
        Me.GridEXDeleted.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEXDeleted.OfficeCustomColor = System.Drawing.Color.White
        Me.GridEXDeleted.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEXDeleted.ScrollBars = Janus.Windows.GridEX.ScrollBars.Vertical
        Me.GridEXDeleted.Size = New System.Drawing.Size(675, 366)
        Me.GridEXDeleted.TabIndex = 3
        Me.GridEXDeleted.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        Me.GridEXDeleted.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        Me.uiBtnView.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnView.ImageOptions.Image = CType(resources.GetObject("uiBtnView.ImageOptions.Image"), System.Drawing.Image)
        Me.uiBtnView.ImageOptions.ImageIndex = 13
        Me.uiBtnView.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnView.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.uiBtnView.Location = New System.Drawing.Point(148, 450)
        Me.uiBtnView.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnView.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnView.Name = "uiBtnView"
        Me.uiBtnView.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnView.Size = New System.Drawing.Size(132, 37)
        Me.uiBtnView.TabIndex = 1
        Me.uiBtnView.Text = "View"
        Me.uiBtnUnDelete.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnUnDelete.ImageOptions.Image = CType(resources.GetObject("uiBtnUnDelete.ImageOptions.Image"), System.Drawing.Image)
        Me.uiBtnUnDelete.ImageOptions.ImageIndex = 0
        Me.uiBtnUnDelete.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnUnDelete.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.uiBtnUnDelete.Location = New System.Drawing.Point(19, 450)
        Me.uiBtnUnDelete.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnUnDelete.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnUnDelete.Name = "uiBtnUnDelete"
        Me.uiBtnUnDelete.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnUnDelete.Size = New System.Drawing.Size(123, 37)
        Me.uiBtnUnDelete.TabIndex = 0
        Me.uiBtnUnDelete.Text = "Undelete"
        Me.Panel38.Controls.Add(Me.Panel39)
        Me.Panel38.Controls.Add(Me.LabelControl32)
        Me.Panel38.Location = New System.Drawing.Point(20, 20)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(680, 27)
        Me.Panel38.TabIndex = 238
        Me.Panel39.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel39.Location = New System.Drawing.Point(0, 25)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(680, 2)
        Me.Panel39.TabIndex = 238
        Me.LabelControl32.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl32.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl32.Appearance.Options.UseBackColor = True
        Me.LabelControl32.Appearance.Options.UseFont = True
        Me.LabelControl32.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl32.Name = "LabelControl32"
        Me.LabelControl32.Size = New System.Drawing.Size(119, 16)
        Me.LabelControl32.TabIndex = 236
        Me.LabelControl32.Text = "Undelete Contacts"
        Me.TabSolutions.Controls.Add(Me.pnlSolutions)
        Me.TabSolutions.Name = "TabSolutions"
        Me.TabSolutions.Size = New System.Drawing.Size(695, 518)
        Me.TabSolutions.Text = "Solutions"
        Me.pnlSolutions.BackColor = System.Drawing.Color.White
        Me.pnlSolutions.Controls.Add(Me.lstTemplates)
        Me.pnlSolutions.Controls.Add(Me.Panel26)
        Me.pnlSolutions.Controls.Add(Me.lblTemplateTypeDescription)
        Me.pnlSolutions.Controls.Add(Me.cboTemplateTypes)
        Me.pnlSolutions.Controls.Add(Me.Label5)
        Me.pnlSolutions.Controls.Add(Me.uiBtnPreview)
        Me.pnlSolutions.Controls.Add(Me.PictureBox1)
        Me.pnlSolutions.Controls.Add(Me.uiBtnTemplateInstall)
        Me.pnlSolutions.Controls.Add(Me.uiBtnDownload)
        Me.pnlSolutions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSolutions.Location = New System.Drawing.Point(0, 0)
        Me.pnlSolutions.Name = "pnlSolutions"
        Me.pnlSolutions.Size = New System.Drawing.Size(695, 518)
        Me.pnlSolutions.TabIndex = 0
        Me.lstTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstTemplates.ImageList = Me.imgTemplateTypes
        Me.lstTemplates.Location = New System.Drawing.Point(26, 159)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.Size = New System.Drawing.Size(322, 297)
        Me.lstTemplates.TabIndex = 158
        Me.Panel26.Controls.Add(Me.Panel40)
        Me.Panel26.Controls.Add(Me.LabelControl33)
        Me.Panel26.Location = New System.Drawing.Point(20, 20)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(680, 27)
        Me.Panel26.TabIndex = 239
        Me.Panel40.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel40.Location = New System.Drawing.Point(0, 25)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(680, 2)
        Me.Panel40.TabIndex = 238
        Me.LabelControl33.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl33.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl33.Appearance.Options.UseBackColor = True
        Me.LabelControl33.Appearance.Options.UseFont = True
        Me.LabelControl33.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl33.Name = "LabelControl33"
        Me.LabelControl33.Size = New System.Drawing.Size(59, 16)
        Me.LabelControl33.TabIndex = 236
        Me.LabelControl33.Text = "Solutions"
        Me.lblTemplateTypeDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblTemplateTypeDescription.Location = New System.Drawing.Point(359, 66)
        Me.lblTemplateTypeDescription.Name = "lblTemplateTypeDescription"
        Me.lblTemplateTypeDescription.Size = New System.Drawing.Size(346, 42)
        Me.lblTemplateTypeDescription.TabIndex = 139
        Me.lblTemplateTypeDescription.Text = "Project templates have mutliple tables to track multiple events. Designed for spe" & _
            "cific verticals and easily modified for your industry."
        Me.cboTemplateTypes.Location = New System.Drawing.Point(23, 66)
        Me.cboTemplateTypes.Name = "cboTemplateTypes"
        Me.cboTemplateTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTemplateTypes.Size = New System.Drawing.Size(320, 20)
        Me.cboTemplateTypes.TabIndex = 3
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(23, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(629, 31)
        Me.Label5.TabIndex = 132
        Me.Label5.Text = "If you do not see your desired solution, choose a solution that is similar to you" & _
            "r needs.  These solutions are a starting point and can be heavily customized to " & _
            "fit your exact needs." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.uiBtnPreview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnPreview.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnPreview.Location = New System.Drawing.Point(359, 159)
        Me.uiBtnPreview.Name = "uiBtnPreview"
        Me.uiBtnPreview.Size = New System.Drawing.Size(354, 23)
        Me.uiBtnPreview.TabIndex = 1
        Me.uiBtnPreview.Text = "Enlarge Preview"
        Me.uiBtnPreview.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.uiBtnPreview.UseVisualStyleBackColor = False
        Me.PictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Location = New System.Drawing.Point(359, 188)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(354, 268)
        Me.PictureBox1.TabIndex = 133
        Me.PictureBox1.TabStop = False
        Me.uiBtnTemplateInstall.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnTemplateInstall.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnTemplateInstall.Enabled = False
        Me.uiBtnTemplateInstall.ImageOptions.ImageIndex = 9
        Me.uiBtnTemplateInstall.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnTemplateInstall.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.uiBtnTemplateInstall.Location = New System.Drawing.Point(359, 472)
        Me.uiBtnTemplateInstall.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnTemplateInstall.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnTemplateInstall.Name = "uiBtnTemplateInstall"
        Me.uiBtnTemplateInstall.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnTemplateInstall.Size = New System.Drawing.Size(354, 30)
        Me.uiBtnTemplateInstall.TabIndex = 2
        Me.uiBtnTemplateInstall.Text = "Install Selected Solution"
        Me.uiBtnDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnDownload.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnDownload.ImageOptions.ImageIndex = 12
        Me.uiBtnDownload.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnDownload.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.uiBtnDownload.Location = New System.Drawing.Point(26, 472)
        Me.uiBtnDownload.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnDownload.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnDownload.Name = "uiBtnDownload"
        Me.uiBtnDownload.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnDownload.Size = New System.Drawing.Size(322, 30)
        Me.uiBtnDownload.TabIndex = 0
        Me.uiBtnDownload.Text = "Download more solutions from the web"
        Me.TabGeoCoding.Controls.Add(Me.pnlGeo)
        Me.TabGeoCoding.Name = "TabGeoCoding"
        Me.TabGeoCoding.Size = New System.Drawing.Size(695, 518)
        Me.TabGeoCoding.Text = "GeoCoding"
        Me.pnlGeo.BackColor = System.Drawing.Color.White
        Me.pnlGeo.Controls.Add(Me.Panel67)
        Me.pnlGeo.Controls.Add(Me.chkGeoActive)
        Me.pnlGeo.Controls.Add(Me.lstGeocodeInstall)
        Me.pnlGeo.Controls.Add(Me.chkGeoUseCurrentLookup)
        Me.pnlGeo.Controls.Add(Me.Panel41)
        Me.pnlGeo.Controls.Add(Me.LabelControl7)
        Me.pnlGeo.Controls.Add(Me.btnGeocodeAddFields)
        Me.pnlGeo.Controls.Add(Me.lblGeoCodeheader)
        Me.pnlGeo.Controls.Add(Me.LabelControl17)
        Me.pnlGeo.Controls.Add(Me.lblGeoCodeheader2)
        Me.pnlGeo.Controls.Add(Me.LabelControl1)
        Me.pnlGeo.Controls.Add(Me.LabelControl16)
        Me.pnlGeo.Controls.Add(Me.txtAPIGoogleKey)
        Me.pnlGeo.Controls.Add(Me.lblTempKeyGallanex)
        Me.pnlGeo.Controls.Add(Me.LinkLabel4)
        Me.pnlGeo.Controls.Add(Me.LabelControl15)
        Me.pnlGeo.Controls.Add(Me.txtAPIGallanexKey)
        Me.pnlGeo.Controls.Add(Me.lblTempKeyGoogle)
        Me.pnlGeo.Controls.Add(Me.LabelControl3)
        Me.pnlGeo.Controls.Add(Me.lnkbtnGeocodeGetGoogleKey)
        Me.pnlGeo.Controls.Add(Me.LabelControl5)
        Me.pnlGeo.Controls.Add(Me.LabelControl13)
        Me.pnlGeo.Controls.Add(Me.LabelControl9)
        Me.pnlGeo.Controls.Add(Me.Panel2)
        Me.pnlGeo.Controls.Add(Me.LabelControl10)
        Me.pnlGeo.Controls.Add(Me.LabelControl12)
        Me.pnlGeo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGeo.Location = New System.Drawing.Point(0, 0)
        Me.pnlGeo.Name = "pnlGeo"
        Me.pnlGeo.Size = New System.Drawing.Size(695, 518)
        Me.pnlGeo.TabIndex = 6
        Me.Panel67.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel67.BackColor = System.Drawing.Color.Silver
        Me.Panel67.Location = New System.Drawing.Point(25, 148)
        Me.Panel67.Name = "Panel67"
        Me.Panel67.Size = New System.Drawing.Size(670, 2)
        Me.Panel67.TabIndex = 252
        Me.chkGeoActive.EditValue = True
        Me.chkGeoActive.Location = New System.Drawing.Point(179, 167)
        Me.chkGeoActive.Name = "chkGeoActive"
        Me.chkGeoActive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkGeoActive.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGeoActive.Properties.Appearance.Options.UseBackColor = True
        Me.chkGeoActive.Properties.Appearance.Options.UseFont = True
        Me.chkGeoActive.Properties.Caption = "Update contact as you type:"
        Me.chkGeoActive.Size = New System.Drawing.Size(489, 20)
        Me.chkGeoActive.TabIndex = 251
        Me.lstGeocodeInstall.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstGeocodeInstall.FormattingEnabled = True
        Me.lstGeocodeInstall.ItemHeight = 16
        Me.lstGeocodeInstall.Location = New System.Drawing.Point(181, 192)
        Me.lstGeocodeInstall.Name = "lstGeocodeInstall"
        Me.lstGeocodeInstall.Size = New System.Drawing.Size(348, 292)
        Me.lstGeocodeInstall.TabIndex = 250
        Me.chkGeoUseCurrentLookup.EditValue = True
        Me.chkGeoUseCurrentLookup.Location = New System.Drawing.Point(179, 90)
        Me.chkGeoUseCurrentLookup.Name = "chkGeoUseCurrentLookup"
        Me.chkGeoUseCurrentLookup.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkGeoUseCurrentLookup.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGeoUseCurrentLookup.Properties.Appearance.Options.UseBackColor = True
        Me.chkGeoUseCurrentLookup.Properties.Appearance.Options.UseFont = True
        Me.chkGeoUseCurrentLookup.Properties.Caption = "Update radius geocodes for contacts in the current lookup"
        Me.chkGeoUseCurrentLookup.Size = New System.Drawing.Size(477, 20)
        Me.chkGeoUseCurrentLookup.TabIndex = 249
        Me.Panel41.Controls.Add(Me.Panel42)
        Me.Panel41.Controls.Add(Me.LabelControl34)
        Me.Panel41.Location = New System.Drawing.Point(20, 20)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(680, 27)
        Me.Panel41.TabIndex = 239
        Me.Panel42.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel42.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel42.Location = New System.Drawing.Point(0, 25)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(680, 2)
        Me.Panel42.TabIndex = 238
        Me.LabelControl34.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl34.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl34.Appearance.Options.UseBackColor = True
        Me.LabelControl34.Appearance.Options.UseFont = True
        Me.LabelControl34.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl34.Name = "LabelControl34"
        Me.LabelControl34.Size = New System.Drawing.Size(188, 16)
        Me.LabelControl34.TabIndex = 236
        Me.LabelControl34.Text = "GeoCoding ( Radius Mapping)"
        Me.LabelControl7.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl7.Appearance.Options.UseForeColor = True
        Me.LabelControl7.Location = New System.Drawing.Point(26, 298)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(200, 13)
        Me.LabelControl7.TabIndex = 248
        Me.LabelControl7.Text = "Subscription plans include these features:"
        Me.LabelControl7.Visible = False
        Me.btnGeocodeAddFields.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnGeocodeAddFields.ImageOptions.ImageIndex = 10
        Me.btnGeocodeAddFields.ImageOptions.ImageList = Me.imgButtons
        Me.btnGeocodeAddFields.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnGeocodeAddFields.Location = New System.Drawing.Point(41, 69)
        Me.btnGeocodeAddFields.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnGeocodeAddFields.LookAndFeel.UseWindowsXPTheme = True
        Me.btnGeocodeAddFields.Name = "btnGeocodeAddFields"
        Me.btnGeocodeAddFields.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnGeocodeAddFields.Size = New System.Drawing.Size(118, 45)
        Me.btnGeocodeAddFields.TabIndex = 216
        Me.btnGeocodeAddFields.Text = "Update All Now"
        Me.lblGeoCodeheader.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeoCodeheader.Appearance.Options.UseFont = True
        Me.lblGeoCodeheader.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblGeoCodeheader.Location = New System.Drawing.Point(179, 69)
        Me.lblGeoCodeheader.Name = "lblGeoCodeheader"
        Me.lblGeoCodeheader.Size = New System.Drawing.Size(366, 17)
        Me.lblGeoCodeheader.TabIndex = 217
        Me.lblGeoCodeheader.Text = "Update radius geocodes for contacts in the current lookup"
        Me.LabelControl17.Location = New System.Drawing.Point(26, 269)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(118, 13)
        Me.LabelControl17.TabIndex = 247
        Me.LabelControl17.Text = "[ Subscription Required ]"
        Me.LabelControl17.Visible = False
        Me.lblGeoCodeheader2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeoCodeheader2.Appearance.Options.UseFont = True
        Me.lblGeoCodeheader2.Location = New System.Drawing.Point(180, 123)
        Me.lblGeoCodeheader2.Name = "lblGeoCodeheader2"
        Me.lblGeoCodeheader2.Size = New System.Drawing.Size(336, 13)
        Me.lblGeoCodeheader2.TabIndex = 221
        Me.lblGeoCodeheader2.Text = "Longitude, Latitude and Universal Time Coordinate fields willbe added."
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(27, 252)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(133, 13)
        Me.LabelControl1.TabIndex = 234
        Me.LabelControl1.Text = "Gallanex subscription key"
        Me.LabelControl1.Visible = False
        Me.LabelControl16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelControl16.Location = New System.Drawing.Point(28, 446)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(130, 13)
        Me.LabelControl16.TabIndex = 246
        Me.LabelControl16.Text = "[ Developer Key Required ]"
        Me.LabelControl16.Visible = False
        Me.txtAPIGoogleKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtAPIGoogleKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAPIGoogleKey.Location = New System.Drawing.Point(169, 421)
        Me.txtAPIGoogleKey.Name = "txtAPIGoogleKey"
        Me.txtAPIGoogleKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAPIGoogleKey.Size = New System.Drawing.Size(374, 21)
        Me.txtAPIGoogleKey.TabIndex = 4
        Me.txtAPIGoogleKey.Visible = False
        Me.lblTempKeyGallanex.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTempKeyGallanex.Appearance.Options.UseForeColor = True
        Me.lblTempKeyGallanex.Location = New System.Drawing.Point(167, 249)
        Me.lblTempKeyGallanex.Name = "lblTempKeyGallanex"
        Me.lblTempKeyGallanex.Size = New System.Drawing.Size(316, 13)
        Me.lblTempKeyGallanex.TabIndex = 227
        Me.lblTempKeyGallanex.Text = "This is a temporary key which only works for the first 10 contacts."
        Me.lblTempKeyGallanex.Visible = False
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(171, 445)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(180, 13)
        Me.LinkLabel4.TabIndex = 244
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "Learn more about subscription plans"
        Me.LinkLabel4.Visible = False
        Me.LabelControl15.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl15.Appearance.Options.UseForeColor = True
        Me.LabelControl15.Location = New System.Drawing.Point(242, 364)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(219, 13)
        Me.LabelControl15.TabIndex = 243
        Me.LabelControl15.Text = "Postal code lookup as you enter new records."
        Me.LabelControl15.Visible = False
        Me.txtAPIGallanexKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAPIGallanexKey.Location = New System.Drawing.Point(167, 263)
        Me.txtAPIGallanexKey.Name = "txtAPIGallanexKey"
        Me.txtAPIGallanexKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtAPIGallanexKey.Size = New System.Drawing.Size(374, 21)
        Me.txtAPIGallanexKey.TabIndex = 1
        Me.txtAPIGallanexKey.Visible = False
        Me.lblTempKeyGoogle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTempKeyGoogle.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTempKeyGoogle.Appearance.Options.UseForeColor = True
        Me.lblTempKeyGoogle.Location = New System.Drawing.Point(170, 407)
        Me.lblTempKeyGoogle.Name = "lblTempKeyGoogle"
        Me.lblTempKeyGoogle.Size = New System.Drawing.Size(316, 13)
        Me.lblTempKeyGoogle.TabIndex = 242
        Me.lblTempKeyGoogle.Text = "This is a temporary key which only works for the first 10 contacts."
        Me.lblTempKeyGoogle.Visible = False
        Me.LabelControl3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelControl3.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl3.Appearance.Options.UseForeColor = True
        Me.LabelControl3.Location = New System.Drawing.Point(169, 446)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(270, 13)
        Me.LabelControl3.TabIndex = 229
        Me.LabelControl3.Text = "Radius / geocode data for radius lookups to street level."
        Me.LabelControl3.Visible = False
        Me.lnkbtnGeocodeGetGoogleKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkbtnGeocodeGetGoogleKey.AutoSize = True
        Me.lnkbtnGeocodeGetGoogleKey.Location = New System.Drawing.Point(166, 466)
        Me.lnkbtnGeocodeGetGoogleKey.Name = "lnkbtnGeocodeGetGoogleKey"
        Me.lnkbtnGeocodeGetGoogleKey.Size = New System.Drawing.Size(140, 13)
        Me.lnkbtnGeocodeGetGoogleKey.TabIndex = 241
        Me.lnkbtnGeocodeGetGoogleKey.TabStop = True
        Me.lnkbtnGeocodeGetGoogleKey.Text = "Get a Google developer key"
        Me.lnkbtnGeocodeGetGoogleKey.Visible = False
        Me.LabelControl5.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl5.Appearance.Options.UseForeColor = True
        Me.LabelControl5.Location = New System.Drawing.Point(242, 298)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(270, 13)
        Me.LabelControl5.TabIndex = 231
        Me.LabelControl5.Text = "Radius / geocode data for radius lookups to street level."
        Me.LabelControl5.Visible = False
        Me.LabelControl13.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl13.Appearance.Options.UseForeColor = True
        Me.LabelControl13.Location = New System.Drawing.Point(242, 314)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(210, 13)
        Me.LabelControl13.TabIndex = 238
        Me.LabelControl13.Text = "Driving directions between multiple contacts"
        Me.LabelControl13.Visible = False
        Me.LabelControl9.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl9.Appearance.Options.UseForeColor = True
        Me.LabelControl9.Location = New System.Drawing.Point(242, 330)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(209, 13)
        Me.LabelControl9.TabIndex = 232
        Me.LabelControl9.Text = "Display local time for any contact or activity"
        Me.LabelControl9.Visible = False
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.Location = New System.Drawing.Point(28, 396)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(670, 2)
        Me.Panel2.TabIndex = 233
        Me.Panel2.Visible = False
        Me.LabelControl10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Location = New System.Drawing.Point(28, 427)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(137, 13)
        Me.LabelControl10.TabIndex = 235
        Me.LabelControl10.Text = "Google geocode API key"
        Me.LabelControl10.Visible = False
        Me.LabelControl12.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl12.Appearance.Options.UseForeColor = True
        Me.LabelControl12.Location = New System.Drawing.Point(242, 347)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(213, 13)
        Me.LabelControl12.TabIndex = 237
        Me.LabelControl12.Text = "Updates geodata as you enter new records."
        Me.LabelControl12.Visible = False
        Me.TabEnhance.Appearance.PageClient.BackColor = System.Drawing.Color.White
        Me.TabEnhance.Appearance.PageClient.Options.UseBackColor = True
        Me.TabEnhance.Controls.Add(Me.Panel62)
        Me.TabEnhance.Name = "TabEnhance"
        Me.TabEnhance.Size = New System.Drawing.Size(695, 518)
        Me.TabEnhance.Text = "Enhance"
        Me.Panel62.BackColor = System.Drawing.Color.White
        Me.Panel62.Controls.Add(Me.chkHideToolbarsv12)
        Me.Panel62.Controls.Add(Me.PictureBox2)
        Me.Panel62.Controls.Add(Me.Panel44)
        Me.Panel62.Controls.Add(Me.LabelControl22)
        Me.Panel62.Controls.Add(Me.LabelControl20)
        Me.Panel62.Controls.Add(Me.LabelControl8)
        Me.Panel62.Controls.Add(Me.LabelControl44)
        Me.Panel62.Controls.Add(Me.LabelControl47)
        Me.Panel62.Controls.Add(Me.chkNavBarEnhancedv12)
        Me.Panel62.Controls.Add(Me.Panel63)
        Me.Panel62.Controls.Add(Me.GridEXCustomTablesv12)
        Me.Panel62.Controls.Add(Me.GridEXModulesv12)
        Me.Panel62.Controls.Add(Me.Panel56)
        Me.Panel62.Controls.Add(Me.txtSliderRangeMaxv12)
        Me.Panel62.Controls.Add(Me.Panel60)
        Me.Panel62.Controls.Add(Me.chkOpportunityEnhanceProductList)
        Me.Panel62.Controls.Add(Me.uiBtnManageTablev12)
        Me.Panel62.Controls.Add(Me.uiBtnTableCreatev12)
        Me.Panel62.Controls.Add(Me.uiBtnTableCreateTemplatev12)
        Me.Panel62.Controls.Add(Me.uiBtnTableCreateImportv12)
        Me.Panel62.Controls.Add(Me.chkColorizeCountV12)
        Me.Panel62.Controls.Add(Me.Panel58)
        Me.Panel62.Controls.Add(Me.chkNavBarChangePerVoewV12)
        Me.Panel62.Controls.Add(Me.cboRadiusDistanceTypeV12)
        Me.Panel62.Controls.Add(Me.LabelControl42)
        Me.Panel62.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel62.Location = New System.Drawing.Point(0, 0)
        Me.Panel62.Name = "Panel62"
        Me.Panel62.Size = New System.Drawing.Size(695, 518)
        Me.Panel62.TabIndex = 0
        Me.chkHideToolbarsv12.Location = New System.Drawing.Point(495, 153)
        Me.chkHideToolbarsv12.Name = "chkHideToolbarsv12"
        Me.chkHideToolbarsv12.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.chkHideToolbarsv12.Properties.Appearance.Options.UseBackColor = True
        Me.chkHideToolbarsv12.Properties.Caption = "Hide Act's Native Toolbars"
        Me.chkHideToolbarsv12.Size = New System.Drawing.Size(206, 20)
        Me.chkHideToolbarsv12.TabIndex = 275
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 274
        Me.PictureBox2.TabStop = False
        Me.Panel44.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel44.Location = New System.Drawing.Point(33, 331)
        Me.Panel44.Name = "Panel44"

    End Sub
End Class
