Partial Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpact))
        Dim GridEX_MathFunctions_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXActivityTypesProjects_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXActivityTypesEdit_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXModules_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXModules_DesignTimeLayout_Reference_0 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column1.ValueList.Item0.Image")
        Dim GridEXModules_DesignTimeLayout_Reference_1 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column1.ValueList.Item1.Image")
        Dim GridEXModules_DesignTimeLayout_Reference_2 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column2.ValueList.Item0.Image")
        Dim GridEXModules_DesignTimeLayout_Reference_3 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column2.ValueList.Item1.Image")
        Dim GridEXModules_DesignTimeLayout_Reference_4 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column3.ValueList.Item0.Image")
        Dim GridEXModules_DesignTimeLayout_Reference_5 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column3.ValueList.Item1.Image")
        Dim GridEXModules_DesignTimeLayout_Reference_6 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column4.ValueList.Item0.Image")
        Dim GridEXModules_DesignTimeLayout_Reference_7 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column4.ValueList.Item1.Image")
        Dim GridEXModules_DesignTimeLayout_Reference_8 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column5.ValueList.Item0.Image")
        Dim GridEXModules_DesignTimeLayout_Reference_9 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column5.ValueList.Item1.Image")
        Dim GridEXModules_DesignTimeLayout_Reference_10 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column6.ValueList.Item0.Image")
        Dim GridEXModules_DesignTimeLayout_Reference_11 As Janus.Windows.Common.Layouts.JanusLayoutReference = New Janus.Windows.Common.Layouts.JanusLayoutReference("GridEXLayoutData.RootTable.Columns.Column6.ValueList.Item1.Image")
        Me.btnImage4.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage4.Appearance.Options.UseBackColor = True
        Me.btnImage4.Appearance.Options.UseForeColor = True
        Me.btnImage4.ImageIndex = 5
        Me.btnImage4.ImageList = Me.ImageListNav
        Me.btnImage4.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage4.Location = New System.Drawing.Point(5, 76)
        Me.btnImage4.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage4.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage4.Name = "btnImage4"
        Me.btnImage4.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage4.ShowArrowButton = False
        Me.btnImage4.Size = New System.Drawing.Size(66, 57)
        Me.btnImage4.TabIndex = 218
        Me.btnImage4.Tag = "act-ui://com.act/application/menu/view/opportunitylist"
        Me.btnImage4.Text = "Opportunity"
        Me.btnImage5.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage5.Appearance.ForeColor = System.Drawing.Color.Black
        Me.btnImage5.Appearance.Options.UseBackColor = True
        Me.btnImage5.Appearance.Options.UseForeColor = True
        Me.btnImage5.ImageIndex = 0
        Me.btnImage5.ImageList = Me.ImageListNav
        Me.btnImage5.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage5.Location = New System.Drawing.Point(90, 76)
        Me.btnImage5.LookAndFeel.SkinName = "Caramel"
        Me.btnImage5.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage5.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage5.Name = "btnImage5"
        Me.btnImage5.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage5.ShowArrowButton = False
        Me.btnImage5.Size = New System.Drawing.Size(66, 57)
        Me.btnImage5.TabIndex = 217
        Me.btnImage5.Tag = "act-ui://com.act/application/menu/view/monthcalendar"
        Me.btnImage5.Text = "Calendar"
        Me.txtContactName.Location = New System.Drawing.Point(5, 45)
        Me.txtContactName.Name = "txtContactName"
        Me.txtContactName.Size = New System.Drawing.Size(66, 21)
        Me.txtContactName.TabIndex = 0
        Me.txtCompanyName.Location = New System.Drawing.Point(90, 45)
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(66, 21)
        Me.txtCompanyName.TabIndex = 2
        Me.btnImage3.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage3.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage3.Appearance.Options.UseBackColor = True
        Me.btnImage3.Appearance.Options.UseForeColor = True
        Me.btnImage3.ImageIndex = 4
        Me.btnImage3.ImageList = Me.ImageListNav
        Me.btnImage3.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage3.Location = New System.Drawing.Point(174, 4)
        Me.btnImage3.LookAndFeel.SkinName = "Caramel"
        Me.btnImage3.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage3.Name = "btnImage3"
        Me.btnImage3.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage3.ShowArrowButton = False
        Me.btnImage3.Size = New System.Drawing.Size(69, 57)
        Me.btnImage3.TabIndex = 216
        Me.btnImage3.Tag = "act-ui://com.act/application/menu/view/group"
        Me.btnImage3.Text = "Group"
        Me.btnImage2.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage2.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage2.Appearance.Options.UseBackColor = True
        Me.btnImage2.Appearance.Options.UseForeColor = True
        Me.btnImage2.ImageIndex = 1
        Me.btnImage2.ImageList = Me.ImageListNav
        Me.btnImage2.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage2.Location = New System.Drawing.Point(90, 4)
        Me.btnImage2.LookAndFeel.SkinName = "Caramel"
        Me.btnImage2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage2.Name = "btnImage2"
        Me.btnImage2.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage2.ShowArrowButton = False
        Me.btnImage2.Size = New System.Drawing.Size(66, 57)
        Me.btnImage2.TabIndex = 215
        Me.btnImage2.Tag = "act-ui://com.act/application/menu/view/company"
        Me.btnImage1.ActAsDropDown = False
        Me.btnImage1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnImage1.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.btnImage1.Appearance.Options.UseBackColor = True
        Me.btnImage1.Appearance.Options.UseForeColor = True
        Me.btnImage1.ImageIndex = 2
        Me.btnImage1.ImageList = Me.ImageListNav
        Me.btnImage1.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImage1.Location = New System.Drawing.Point(5, 4)
        Me.btnImage1.LookAndFeel.SkinName = "Caramel"
        Me.btnImage1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnImage1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImage1.Name = "btnImage1"
        Me.btnImage1.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnImage1.ShowArrowButton = False
        Me.btnImage1.Size = New System.Drawing.Size(66, 57)
        Me.btnImage1.TabIndex = 214
        Me.btnImage1.Tag = "act-ui://com.act/application/menu/view/contactdetail"
        Me.UiChkbxCustomRenameViews.EditValue = True
        Me.UiChkbxCustomRenameViews.Location = New System.Drawing.Point(20, 30)
        Me.UiChkbxCustomRenameViews.Name = "UiChkbxCustomRenameViews"
        Me.UiChkbxCustomRenameViews.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkbxCustomRenameViews.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkbxCustomRenameViews.Properties.Caption = "Rename ACT! views"
        Me.UiChkbxCustomRenameViews.Size = New System.Drawing.Size(117, 19)
        Me.UiChkbxCustomRenameViews.TabIndex = 121
        Me.UiChkMathStripNonNumeric.Location = New System.Drawing.Point(20, 84)
        Me.UiChkMathStripNonNumeric.Name = "UiChkMathStripNonNumeric"
        Me.UiChkMathStripNonNumeric.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkMathStripNonNumeric.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkMathStripNonNumeric.Properties.Caption = "Math Strip non-numeric values from the field (requires a restart)"
        Me.UiChkMathStripNonNumeric.Size = New System.Drawing.Size(328, 19)
        Me.UiChkMathStripNonNumeric.TabIndex = 121
        Me.GridEX_MathFunctions.AllowCardSizing = False
        Me.GridEX_MathFunctions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX_MathFunctions.ColumnAutoResize = True
        GridEX_MathFunctions_DesignTimeLayout.LayoutString = resources.GetString("GridEX_MathFunctions_DesignTimeLayout.LayoutString")
        Me.GridEX_MathFunctions.DesignTimeLayout = GridEX_MathFunctions_DesignTimeLayout
        Me.GridEX_MathFunctions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_MathFunctions.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_MathFunctions.GroupByBoxVisible = False
        Me.GridEX_MathFunctions.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEX_MathFunctions.Location = New System.Drawing.Point(20, 20)
        Me.GridEX_MathFunctions.Name = "GridEX_MathFunctions"
        Me.GridEX_MathFunctions.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Black
        Me.GridEX_MathFunctions.Size = New System.Drawing.Size(707, 243)
        Me.GridEX_MathFunctions.TabIndex = 133
        Me.GridEX_MathFunctions.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.chkProjectMasterSwitch.Location = New System.Drawing.Point(19, 35)
        Me.chkProjectMasterSwitch.Name = "chkProjectMasterSwitch"
        Me.chkProjectMasterSwitch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkProjectMasterSwitch.Properties.Appearance.Options.UseBackColor = True
        Me.chkProjectMasterSwitch.Properties.Caption = "Track activities into"
        Me.chkProjectMasterSwitch.Size = New System.Drawing.Size(118, 19)
        Me.chkProjectMasterSwitch.TabIndex = 2
        Me.cboActivityAttachedTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActivityAttachedTo.Enabled = False
        Me.cboActivityAttachedTo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboActivityAttachedTo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboActivityAttachedTo.FormattingEnabled = True
        Me.cboActivityAttachedTo.Location = New System.Drawing.Point(138, 33)
        Me.cboActivityAttachedTo.Name = "cboActivityAttachedTo"
        Me.cboActivityAttachedTo.Size = New System.Drawing.Size(96, 24)
        Me.cboActivityAttachedTo.TabIndex = 3
        Me.GridEXActivityTypesProjects.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEXActivityTypesProjects.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.GridEXActivityTypesProjects.ColumnAutoResize = True
        Me.GridEXActivityTypesProjects.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        GridEXActivityTypesProjects_DesignTimeLayout.LayoutString = resources.GetString("GridEXActivityTypesProjects_DesignTimeLayout.LayoutString")
        Me.GridEXActivityTypesProjects.DesignTimeLayout = GridEXActivityTypesProjects_DesignTimeLayout
        Me.GridEXActivityTypesProjects.Enabled = False
        Me.GridEXActivityTypesProjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXActivityTypesProjects.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXActivityTypesProjects.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXActivityTypesProjects.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXActivityTypesProjects.GroupByBoxVisible = False
        Me.GridEXActivityTypesProjects.Location = New System.Drawing.Point(20, 64)
        Me.GridEXActivityTypesProjects.Name = "GridEXActivityTypesProjects"
        Me.GridEXActivityTypesProjects.RowFormatStyle.ForeColor = System.Drawing.Color.Gray
        Me.GridEXActivityTypesProjects.Size = New System.Drawing.Size(214, 140)
        Me.GridEXActivityTypesProjects.TabIndex = 21
        Me.GridEXActivityTypesProjects.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(20, 31)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(159, 13)
        Me.Label62.TabIndex = 184
        Me.Label62.Text = "Enhance the Activity forms"
        Me.GridEXActivityTypesEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEXActivityTypesEdit.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.GridEXActivityTypesEdit.ColumnAutoResize = True
        Me.GridEXActivityTypesEdit.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        GridEXActivityTypesEdit_DesignTimeLayout.LayoutString = resources.GetString("GridEXActivityTypesEdit_DesignTimeLayout.LayoutString")
        Me.GridEXActivityTypesEdit.DesignTimeLayout = GridEXActivityTypesEdit_DesignTimeLayout
        Me.GridEXActivityTypesEdit.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEXActivityTypesEdit.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXActivityTypesEdit.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXActivityTypesEdit.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXActivityTypesEdit.GroupByBoxVisible = False
        Me.GridEXActivityTypesEdit.HideSelection = Janus.Windows.GridEX.HideSelection.HideUnfocused
        Me.GridEXActivityTypesEdit.Location = New System.Drawing.Point(20, 87)
        Me.GridEXActivityTypesEdit.Name = "GridEXActivityTypesEdit"
        Me.GridEXActivityTypesEdit.Size = New System.Drawing.Size(535, 137)
        Me.GridEXActivityTypesEdit.TabIndex = 177
        Me.GridEXActivityTypesEdit.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(20, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(143, 13)
        Me.Label2.TabIndex = 130
        Me.Label2.Text = "Edit a record in 'Details View'"
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(20, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 13)
        Me.Label1.TabIndex = 127
        Me.Label1.Text = "Edit a record in 'List View'"
        Me.UiChkExtendedPickerForm.Location = New System.Drawing.Point(20, 29)
        Me.UiChkExtendedPickerForm.Name = "UiChkExtendedPickerForm"
        Me.UiChkExtendedPickerForm.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkExtendedPickerForm.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkExtendedPickerForm.Properties.Caption = "Use the extended picker when attaching"
        Me.UiChkExtendedPickerForm.Size = New System.Drawing.Size(299, 19)
        Me.UiChkExtendedPickerForm.TabIndex = 127
        Me.UiChkTrackActivityHistory.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiChkTrackActivityHistory.Location = New System.Drawing.Point(26, 233)
        Me.UiChkTrackActivityHistory.Name = "UiChkTrackActivityHistory"
        Me.UiChkTrackActivityHistory.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiChkTrackActivityHistory.Properties.Appearance.Options.UseBackColor = True
        Me.UiChkTrackActivityHistory.Properties.Caption = "Track cleared activities including extended activity fields into a new ""Activity" & _
            "History"" table."
        Me.UiChkTrackActivityHistory.Size = New System.Drawing.Size(454, 19)
        Me.UiChkTrackActivityHistory.TabIndex = 127
        Me.GridEXModules.AllowCardSizing = False
        Me.GridEXModules.AllowColumnDrag = False
        Me.GridEXModules.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEXModules.BackColor = System.Drawing.Color.White
        Me.GridEXModules.BorderStyle = Janus.Windows.GridEX.BorderStyle.FixedSingle
        Me.GridEXModules.ColumnAutoResize = True
        GridEXModules_DesignTimeLayout_Reference_0.Instance = CType(resources.GetObject("GridEXModules_DesignTimeLayout_Reference_0.Instance"), Object)
        GridEXModules_DesignTimeLayout_Reference_1.Instance = CType(resources.GetObject("GridEXModules_DesignTimeLayout_Reference_1.Instance"), Object)
        GridEXModules_DesignTimeLayout_Reference_2.Instance = CType(resources.GetObject("GridEXModules_DesignTimeLayout_Reference_2.Instance"), Object)
        GridEXModules_DesignTimeLayout_Reference_3.Instance = CType(resources.GetObject("GridEXModules_DesignTimeLayout_Reference_3.Instance"), Object)
        GridEXModules_DesignTimeLayout_Reference_4.Instance = CType(resources.GetObject("GridEXModules_DesignTimeLayout_Reference_4.Instance"), Object)
        GridEXModules_DesignTimeLayout_Reference_5.Instance = CType(resources.GetObject("GridEXModules_DesignTimeLayout_Reference_5.Instance"), Object)
        GridEXModules_DesignTimeLayout_Reference_6.Instance = CType(resources.GetObject("GridEXModules_DesignTimeLayout_Reference_6.Instance"), Object)
        GridEXModules_DesignTimeLayout_Reference_7.Instance = CType(resources.GetObject("GridEXModules_DesignTimeLayout_Reference_7.Instance"), Object)
        GridEXModules_DesignTimeLayout_Reference_8.Instance = CType(resources.GetObject("GridEXModules_DesignTimeLayout_Reference_8.Instance"), Object)
        GridEXModules_DesignTimeLayout_Reference_9.Instance = CType(resources.GetObject("GridEXModules_DesignTimeLayout_Reference_9.Instance"), Object)
        GridEXModules_DesignTimeLayout_Reference_10.Instance = CType(resources.GetObject("GridEXModules_DesignTimeLayout_Reference_10.Instance"), Object)
        GridEXModules_DesignTimeLayout_Reference_11.Instance = CType(resources.GetObject("GridEXModules_DesignTimeLayout_Reference_11.Instance"), Object)
        GridEXModules_DesignTimeLayout.LayoutReferences.AddRange(New Janus.Windows.Common.Layouts.JanusLayoutReference() {GridEXModules_DesignTimeLayout_Reference_0, GridEXModules_DesignTimeLayout_Reference_1, GridEXModules_DesignTimeLayout_Reference_2, GridEXModules_DesignTimeLayout_Reference_3, GridEXModules_DesignTimeLayout_Reference_4, GridEXModules_DesignTimeLayout_Reference_5, GridEXModules_DesignTimeLayout_Reference_6, GridEXModules_DesignTimeLayout_Reference_7, GridEXModules_DesignTimeLayout_Reference_8, GridEXModules_DesignTimeLayout_Reference_9, GridEXModules_DesignTimeLayout_Reference_10, GridEXModules_DesignTimeLayout_Reference_11})
        GridEXModules_DesignTimeLayout.LayoutString = resources.GetString("GridEXModules_DesignTimeLayout.LayoutString")
        Me.GridEXModules.DesignTimeLayout = GridEXModules_DesignTimeLayout
        Me.GridEXModules.EmptyRows = True
        Me.GridEXModules.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.GridEXModules.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXModules.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXModules.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXModules.GroupByBoxVisible = False
        Me.GridEXModules.HeaderFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.GridEXModules.HeaderFormatStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXModules.HeaderFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEXModules.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEXModules.Location = New System.Drawing.Point(20, 20)
        Me.GridEXModules.Name = "GridEXModules"
        Me.GridEXModules.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Black
        Me.GridEXModules.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.GridEXModules.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEXModules.Size = New System.Drawing.Size(707, 332)
        Me.GridEXModules.TabIndex = 144
        Me.GridEXModules.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.txtNetWorkPathsGlobal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNetWorkPathsGlobal.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.txtNetWorkPathsGlobal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNetWorkPathsGlobal.Location = New System.Drawing.Point(22, 59)
        Me.txtNetWorkPathsGlobal.Multiline = True
        Me.txtNetWorkPathsGlobal.Name = "txtNetWorkPathsGlobal"
        Me.txtNetWorkPathsGlobal.ReadOnly = True
        Me.txtNetWorkPathsGlobal.Size = New System.Drawing.Size(672, 32)
        Me.txtNetWorkPathsGlobal.TabIndex = 164
        Me.uiChkSharePreferencesGlobal.Location = New System.Drawing.Point(20, 34)
        Me.uiChkSharePreferencesGlobal.Name = "uiChkSharePreferencesGlobal"
        Me.uiChkSharePreferencesGlobal.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.uiChkSharePreferencesGlobal.Properties.Appearance.Options.UseBackColor = True
        Me.uiChkSharePreferencesGlobal.Properties.Caption = "Share Preferences across the network"
        Me.uiChkSharePreferencesGlobal.Size = New System.Drawing.Size(205, 19)
        Me.uiChkSharePreferencesGlobal.TabIndex = 165
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(9, 41)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(65, 13)
        Me.Label14.TabIndex = 128
        Me.Label14.Text = "Product Key"
        Me.XtraTabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XtraTabControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.XtraTabControl1.Appearance.Options.UseBackColor = True
        Me.XtraTabControl1.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Left
        Me.XtraTabControl1.HeaderOrientation = DevExpress.XtraTab.TabOrientation.Horizontal
        Me.XtraTabControl1.Images = Me.ImageTab
        Me.XtraTabControl1.Location = New System.Drawing.Point(11, 13)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.TabAbout
        Me.XtraTabControl1.Size = New System.Drawing.Size(842, 531)
        Me.XtraTabControl1.TabIndex = 0
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TabAbout, Me.TabModules, Me.TabTables, Me.TabActivities, Me.TabTemplates, Me.TabMath, Me.TabNavBar, Me.TabOther})
        Me.TabAbout.Controls.Add(Me.pnlHeader)
        Me.TabAbout.Controls.Add(Me.lnkSupprotFiles)
        Me.TabAbout.Controls.Add(Me.GroupControl3)
        Me.TabAbout.Controls.Add(Me.LinkLabel1)
        Me.TabAbout.Controls.Add(Me.lnkLoadedAssemblies)
        Me.TabAbout.Controls.Add(Me.pnlRegistration)
        Me.TabAbout.ImageIndex = 0
        Me.TabAbout.Name = "TabAbout"
        Me.TabAbout.Size = New System.Drawing.Size(734, 525)
        Me.TabAbout.Text = "   About"
        Me.pnlHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.pnlHeader.Controls.Add(Me.lblProductNameBody)
        Me.pnlHeader.Controls.Add(Me.lblServicePack)
        Me.pnlHeader.Controls.Add(Me.lblImpactVersion)
        Me.pnlHeader.Location = New System.Drawing.Point(35, 31)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(672, 134)
        Me.pnlHeader.TabIndex = 213
        Me.lblProductNameBody.BackColor = System.Drawing.Color.Transparent
        Me.lblProductNameBody.Font = New System.Drawing.Font("Verdana", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductNameBody.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblProductNameBody.Location = New System.Drawing.Point(64, 22)
        Me.lblProductNameBody.Name = "lblProductNameBody"
        Me.lblProductNameBody.Size = New System.Drawing.Size(554, 33)
        Me.lblProductNameBody.TabIndex = 212
        Me.lblProductNameBody.Text = "lblProductNameBody"
        Me.lblProductNameBody.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblServicePack.BackColor = System.Drawing.Color.Transparent
        Me.lblServicePack.Font = New System.Drawing.Font("Verdana", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServicePack.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblServicePack.Location = New System.Drawing.Point(64, 87)
        Me.lblServicePack.Name = "lblServicePack"
        Me.lblServicePack.Size = New System.Drawing.Size(554, 33)
        Me.lblServicePack.TabIndex = 211
        Me.lblServicePack.Text = "service pack 1"
        Me.lblServicePack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lnkSupprotFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkSupprotFiles.AutoSize = True
        Me.lnkSupprotFiles.BackColor = System.Drawing.Color.Transparent
        Me.lnkSupprotFiles.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSupprotFiles.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkSupprotFiles.Location = New System.Drawing.Point(443, 484)
        Me.lnkSupprotFiles.Name = "lnkSupprotFiles"
        Me.lnkSupprotFiles.Size = New System.Drawing.Size(68, 13)
        Me.lnkSupprotFiles.TabIndex = 210
        Me.lnkSupprotFiles.TabStop = True
        Me.lnkSupprotFiles.Text = "Plugin files"
        Me.GroupControl3.Controls.Add(Me.uibtnInstallImpactDemoDB)
        Me.GroupControl3.Controls.Add(Me.uiBtnAdminPanel)
        Me.GroupControl3.Controls.Add(Me.uibtnDiagnosticsSettings)
        Me.GroupControl3.Controls.Add(Me.uibtnDiagnosticsRun)
        Me.GroupControl3.Location = New System.Drawing.Point(388, 187)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(319, 253)
        Me.GroupControl3.TabIndex = 209
        Me.GroupControl3.Text = "Database Administration Options"
        Me.uibtnInstallImpactDemoDB.ImageIndex = 3
        Me.uibtnInstallImpactDemoDB.ImageList = Me.ImageDiagnostics
        Me.uibtnInstallImpactDemoDB.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uibtnInstallImpactDemoDB.Location = New System.Drawing.Point(50, 190)
        Me.uibtnInstallImpactDemoDB.Name = "uibtnInstallImpactDemoDB"
        Me.uibtnInstallImpactDemoDB.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uibtnInstallImpactDemoDB.ShowArrowButton = False
        Me.uibtnInstallImpactDemoDB.Size = New System.Drawing.Size(206, 40)
        Me.uibtnInstallImpactDemoDB.TabIndex = 205
        Me.uibtnInstallImpactDemoDB.Text = "Rebuild v2.0 Reporting Objects"
        Me.uibtnDiagnosticsSettings.ImageIndex = 0
        Me.uibtnDiagnosticsSettings.ImageList = Me.ImageDiagnostics
        Me.uibtnDiagnosticsSettings.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uibtnDiagnosticsSettings.Location = New System.Drawing.Point(50, 139)
        Me.uibtnDiagnosticsSettings.Name = "uibtnDiagnosticsSettings"
        Me.uibtnDiagnosticsSettings.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uibtnDiagnosticsSettings.ShowArrowButton = False
        Me.uibtnDiagnosticsSettings.Size = New System.Drawing.Size(206, 40)
        Me.uibtnDiagnosticsSettings.TabIndex = 204
        Me.uibtnDiagnosticsSettings.Text = "Open Diagnostics Settings"
        Me.uibtnDiagnosticsRun.ImageIndex = 1
        Me.uibtnDiagnosticsRun.ImageList = Me.ImageDiagnostics
        Me.uibtnDiagnosticsRun.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uibtnDiagnosticsRun.Location = New System.Drawing.Point(50, 90)
        Me.uibtnDiagnosticsRun.Name = "uibtnDiagnosticsRun"
        Me.uibtnDiagnosticsRun.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uibtnDiagnosticsRun.ShowArrowButton = False
        Me.uibtnDiagnosticsRun.Size = New System.Drawing.Size(206, 40)
        Me.uibtnDiagnosticsRun.TabIndex = 203
        Me.uibtnDiagnosticsRun.Text = "Run ACT! OLEDB Diagnostics"
        Me.pnlRegistration.Controls.Add(Me.lblSerialNumber)
        Me.pnlRegistration.Controls.Add(Me.lblemail)
        Me.pnlRegistration.Controls.Add(Me.Label7)
        Me.pnlRegistration.Controls.Add(Me.lblContact)
        Me.pnlRegistration.Controls.Add(Me.lnkRegistration)
        Me.pnlRegistration.Controls.Add(Me.Label6)
        Me.pnlRegistration.Controls.Add(Me.lblServer)
        Me.pnlRegistration.Controls.Add(Me.lblOSVerions)
        Me.pnlRegistration.Controls.Add(Me.Label14)
        Me.pnlRegistration.Location = New System.Drawing.Point(35, 187)
        Me.pnlRegistration.Name = "pnlRegistration"
        Me.pnlRegistration.Size = New System.Drawing.Size(333, 253)
        Me.pnlRegistration.TabIndex = 8
        Me.pnlRegistration.Text = "Registration Information"
        Me.lblSerialNumber.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSerialNumber.Location = New System.Drawing.Point(101, 43)
        Me.lblSerialNumber.Name = "lblSerialNumber"
        Me.lblSerialNumber.Size = New System.Drawing.Size(198, 22)
        Me.lblSerialNumber.TabIndex = 208
        Me.lblSerialNumber.Text = "lblSerialNumber"
        Me.lblemail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblemail.Location = New System.Drawing.Point(25, 146)
        Me.lblemail.Name = "lblemail"
        Me.lblemail.Size = New System.Drawing.Size(274, 15)
        Me.lblemail.TabIndex = 207
        Me.lblemail.Text = "lblemail"
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(9, 106)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 13)
        Me.Label7.TabIndex = 205
        Me.Label7.Text = "Registered to:"
        Me.lblContact.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblContact.Location = New System.Drawing.Point(25, 126)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(274, 17)
        Me.lblContact.TabIndex = 206
        Me.lblContact.Text = "lblContact"
        Me.lnkRegistration.AutoSize = True
        Me.lnkRegistration.BackColor = System.Drawing.Color.Transparent
        Me.lnkRegistration.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lnkRegistration.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkRegistration.Location = New System.Drawing.Point(101, 68)
        Me.lnkRegistration.Name = "lnkRegistration"
        Me.lnkRegistration.Size = New System.Drawing.Size(132, 13)
        Me.lnkRegistration.TabIndex = 204
        Me.lnkRegistration.TabStop = True
        Me.lnkRegistration.Text = "Purchase Product Key"
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(9, 190)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 203
        Me.Label6.Text = "System"
        Me.lblServer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblServer.Location = New System.Drawing.Point(25, 228)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(274, 15)
        Me.lblServer.TabIndex = 202
        Me.lblServer.Text = "lblServer"
        Me.lblOSVerions.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblOSVerions.Location = New System.Drawing.Point(25, 208)
        Me.lblOSVerions.Name = "lblOSVerions"
        Me.lblOSVerions.Size = New System.Drawing.Size(274, 17)
        Me.lblOSVerions.TabIndex = 201
        Me.lblOSVerions.Text = "lblOSVerions"
        Me.TabModules.Controls.Add(Me.btnModuleDesktop)
        Me.TabModules.Controls.Add(Me.btnModuleSettings)
        Me.TabModules.Controls.Add(Me.pnlPreferenceOptions)
        Me.TabModules.Controls.Add(Me.GridEXModules)
        Me.TabModules.ImageIndex = 1
        Me.TabModules.Name = "TabModules"
        Me.TabModules.Size = New System.Drawing.Size(734, 525)
        Me.TabModules.Text = "  Modules"
        Me.btnModuleDesktop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModuleDesktop.ImageIndex = 0
        Me.btnModuleDesktop.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnModuleDesktop.Location = New System.Drawing.Point(372, 360)
        Me.btnModuleDesktop.LookAndFeel.SkinName = "Caramel"
        Me.btnModuleDesktop.Name = "btnModuleDesktop"
        Me.btnModuleDesktop.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnModuleDesktop.ShowArrowButton = False
        Me.btnModuleDesktop.Size = New System.Drawing.Size(355, 30)
        Me.btnModuleDesktop.TabIndex = 199
        Me.btnModuleDesktop.Text = "Create a stand-alone view outside of ACT!"
        Me.btnModuleSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModuleSettings.ImageIndex = 10
        Me.btnModuleSettings.ImageList = Me.imgMenu
        Me.btnModuleSettings.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnModuleSettings.Location = New System.Drawing.Point(20, 360)
        Me.btnModuleSettings.LookAndFeel.SkinName = "Caramel"
        Me.btnModuleSettings.Name = "btnModuleSettings"
        Me.btnModuleSettings.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnModuleSettings.ShowArrowButton = False
        Me.btnModuleSettings.Size = New System.Drawing.Size(338, 30)
        Me.btnModuleSettings.TabIndex = 198
        Me.btnModuleSettings.Text = "Click here to modify the module's settings"
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "tb_Chart.png")
        Me.imgMenu.Images.SetKeyName(1, "tb_Fields.png")
        Me.imgMenu.Images.SetKeyName(2, "tb_Print.png")
        Me.imgMenu.Images.SetKeyName(3, "tb_Save.png")
        Me.imgMenu.Images.SetKeyName(4, "tb_Refresh.png")
        Me.imgMenu.Images.SetKeyName(5, "open-icon.png")
        Me.imgMenu.Images.SetKeyName(6, "tb_Toolbar.png")
        Me.imgMenu.Images.SetKeyName(7, "tb_SidePanelLeft.png")
        Me.imgMenu.Images.SetKeyName(8, "tb_New.png")
        Me.imgMenu.Images.SetKeyName(9, "tb_Duplicate.png")
        Me.imgMenu.Images.SetKeyName(10, "tb_Edit.png")
        Me.imgMenu.Images.SetKeyName(11, "tb_Design.png")
        Me.imgMenu.Images.SetKeyName(12, "tb_Pivot.png")
        Me.imgMenu.Images.SetKeyName(13, "tb_Export.png")
        Me.imgMenu.Images.SetKeyName(14, "tb_PDF.png")
        Me.pnlPreferenceOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPreferenceOptions.Controls.Add(Me.uiBtnSyncPackage)
        Me.pnlPreferenceOptions.Controls.Add(Me.uiChkSharePreferencesGlobal)
        Me.pnlPreferenceOptions.Controls.Add(Me.txtNetWorkPathsGlobal)
        Me.pnlPreferenceOptions.Location = New System.Drawing.Point(20, 400)
        Me.pnlPreferenceOptions.Name = "pnlPreferenceOptions"
        Me.pnlPreferenceOptions.Size = New System.Drawing.Size(707, 96)
        Me.pnlPreferenceOptions.TabIndex = 9
        Me.pnlPreferenceOptions.Text = "Preference Location"
        Me.uiBtnSyncPackage.ImageIndex = 0
        Me.uiBtnSyncPackage.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.uiBtnSyncPackage.Location = New System.Drawing.Point(352, 25)
        Me.uiBtnSyncPackage.LookAndFeel.SkinName = "Caramel"
        Me.uiBtnSyncPackage.Name = "uiBtnSyncPackage"
        Me.uiBtnSyncPackage.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnSyncPackage.ShowArrowButton = False
        Me.uiBtnSyncPackage.Size = New System.Drawing.Size(350, 30)
        Me.uiBtnSyncPackage.TabIndex = 200
        Me.uiBtnSyncPackage.Text = "Update Sync Package Files"
        Me.TabTables.Controls.Add(Me.UiChkNewViewWizard)
        Me.TabTables.Controls.Add(Me.GroupControl6)
        Me.TabTables.Controls.Add(Me.btnTablesDesktop)
        Me.TabTables.Controls.Add(Me.btnTableSettings)
        Me.TabTables.Controls.Add(Me.GridEXCustomTables)
        Me.TabTables.Controls.Add(Me.pnlTablesUserInterface)
        Me.TabTables.Controls.Add(Me.uiBtnManageTable)
        Me.TabTables.Controls.Add(Me.pnlAddingRecords)
        Me.TabTables.Controls.Add(Me.pnlTablesEditOption)
        Me.TabTables.ImageIndex = 2
        Me.TabTables.Name = "TabTables"
        Me.TabTables.Size = New System.Drawing.Size(734, 525)
        Me.TabTables.Text = "  Tables"
        Me.GroupControl6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl6.Controls.Add(Me.Label10)
        Me.GroupControl6.Controls.Add(Me.uiBtnTableCreateImport)
        Me.GroupControl6.Controls.Add(Me.uiBtnTableCreateTemplate)
        Me.GroupControl6.Controls.Add(Me.uiBtnTableCreate)
        Me.GroupControl6.Location = New System.Drawing.Point(380, 414)
        Me.GroupControl6.Name = "GroupControl6"
        Me.GroupControl6.Size = New System.Drawing.Size(347, 82)
        Me.GroupControl6.TabIndex = 136
        Me.GroupControl6.Text = "Custom Tables"
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(66, 28)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(208, 13)
        Me.Label10.TabIndex = 131
        Me.Label10.Text = "Select an option to create a custom table."
        Me.uiBtnTableCreateImport.ImageIndex = 9
        Me.uiBtnTableCreateImport.ImageList = Me.imgButtons
        Me.uiBtnTableCreateImport.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnTableCreateImport.Location = New System.Drawing.Point(234, 47)
        Me.uiBtnTableCreateImport.Name = "uiBtnTableCreateImport"
        Me.uiBtnTableCreateImport.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnTableCreateImport.ShowArrowButton = False
        Me.uiBtnTableCreateImport.Size = New System.Drawing.Size(95, 28)
        Me.uiBtnTableCreateImport.TabIndex = 7
    End Sub

End Class
