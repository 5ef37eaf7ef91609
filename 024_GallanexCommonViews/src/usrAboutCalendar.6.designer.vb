Partial Public Class usrAboutCalendar
    Inherits System.Windows.Forms.UserControl

    <DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrAboutCalendar))
        Dim GridEXActivityTypesProjects_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.Label35.Location = New System.Drawing.Point(506, 172)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(197, 31)
        Me.Label35.TabIndex = 173
        Me.Label35.Text = "Use this button to modify the project data-entry form. "
        '
        'Label69
        '
        Me.Label69.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label69.Location = New System.Drawing.Point(506, 93)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(197, 32)
        Me.Label69.TabIndex = 172
        Me.Label69.Text = "Use the ""Table Structure"" button to add or modify fields."
        '
        'uiBtnDataEntry
        '
        Me.uiBtnDataEntry.BackColor = System.Drawing.Color.Transparent
        Me.uiBtnDataEntry.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnDataEntry.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnDataEntry.ImageKey = "Gallanex.UI.Toolkit.EditForm2.bmp"
        Me.uiBtnDataEntry.ImageList = Me.ImageListGridEx
        Me.uiBtnDataEntry.Location = New System.Drawing.Point(506, 133)
        Me.uiBtnDataEntry.Name = "uiBtnDataEntry"
        Me.uiBtnDataEntry.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.uiBtnDataEntry.Size = New System.Drawing.Size(194, 38)
        Me.uiBtnDataEntry.TabIndex = 171
        Me.uiBtnDataEntry.Text = "Design Data-Entry"
        Me.uiBtnDataEntry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uiBtnDataEntry.UseVisualStyleBackColor = True
        '
        'uiBtnTableStructure
        '
        Me.uiBtnTableStructure.BackColor = System.Drawing.Color.Transparent
        Me.uiBtnTableStructure.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnTableStructure.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnTableStructure.ImageKey = "Gallanex.UI.Toolkit.EditTables.bmp"
        Me.uiBtnTableStructure.ImageList = Me.ImageListGridEx
        Me.uiBtnTableStructure.Location = New System.Drawing.Point(506, 56)
        Me.uiBtnTableStructure.Name = "uiBtnTableStructure"
        Me.uiBtnTableStructure.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.uiBtnTableStructure.Size = New System.Drawing.Size(194, 38)
        Me.uiBtnTableStructure.TabIndex = 170
        Me.uiBtnTableStructure.Text = "Table Structure"
        Me.uiBtnTableStructure.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uiBtnTableStructure.UseVisualStyleBackColor = True
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Location = New System.Drawing.Point(40, 82)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(205, 15)
        Me.Label67.TabIndex = 28
        Me.Label67.Text = "Select your project table to track into:"
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Location = New System.Drawing.Point(40, 130)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(215, 68)
        Me.Label27.TabIndex = 24
        Me.Label27.Text = "When you create or edit an exisitng activity you will be asked to attach these ty" & _
            "pes of activities to your selected project. "
        '
        'cboProjectCustomTable
        '
        Me.cboProjectCustomTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProjectCustomTable.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboProjectCustomTable.FormattingEnabled = True
        Me.cboProjectCustomTable.Location = New System.Drawing.Point(40, 99)
        Me.cboProjectCustomTable.Name = "cboProjectCustomTable"
        Me.cboProjectCustomTable.Size = New System.Drawing.Size(215, 23)
        Me.cboProjectCustomTable.TabIndex = 3
        '
        'chkProjectMasterSwitch
        '
        Me.chkProjectMasterSwitch.AutoSize = True
        Me.chkProjectMasterSwitch.BackColor = System.Drawing.Color.Transparent
        Me.chkProjectMasterSwitch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProjectMasterSwitch.Location = New System.Drawing.Point(20, 45)
        Me.chkProjectMasterSwitch.Name = "chkProjectMasterSwitch"
        Me.chkProjectMasterSwitch.Size = New System.Drawing.Size(228, 17)
        Me.chkProjectMasterSwitch.TabIndex = 2
        Me.chkProjectMasterSwitch.Text = "Attach activities into a project table"
        Me.chkProjectMasterSwitch.UseVisualStyleBackColor = False
        '
        'GridEXActivityTypesProjects
        '
        Me.GridEXActivityTypesProjects.BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
        Me.GridEXActivityTypesProjects.ColumnAutoResize = True
        Me.GridEXActivityTypesProjects.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEXActivityTypesProjects_DesignTimeLayout.LayoutString = resources.GetString("GridEXActivityTypesProjects_DesignTimeLayout.LayoutString")
        Me.GridEXActivityTypesProjects.DesignTimeLayout = GridEXActivityTypesProjects_DesignTimeLayout
        Me.GridEXActivityTypesProjects.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXActivityTypesProjects.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXActivityTypesProjects.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXActivityTypesProjects.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXActivityTypesProjects.GroupByBoxVisible = False
        Me.GridEXActivityTypesProjects.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXActivityTypesProjects.Location = New System.Drawing.Point(280, 57)
        Me.GridEXActivityTypesProjects.Name = "GridEXActivityTypesProjects"
        Me.GridEXActivityTypesProjects.Size = New System.Drawing.Size(200, 212)
        Me.GridEXActivityTypesProjects.TabIndex = 21
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(280, 39)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(151, 15)
        Me.Label28.TabIndex = 22
        Me.Label28.Text = "Select the activity to attach:"
        '
        'UiChkWeekMonthUniqCalendar
        '
        Me.UiChkWeekMonthUniqCalendar.BackColor = System.Drawing.Color.Transparent
        Me.UiChkWeekMonthUniqCalendar.Location = New System.Drawing.Point(71, 303)
        Me.UiChkWeekMonthUniqCalendar.Name = "UiChkWeekMonthUniqCalendar"
        Me.UiChkWeekMonthUniqCalendar.Size = New System.Drawing.Size(216, 23)
        Me.UiChkWeekMonthUniqCalendar.TabIndex = 0
        Me.UiChkWeekMonthUniqCalendar.Text = "Unique calendars for each column"
        Me.UiChkWeekMonthUniqCalendar.Visible = False
        '
        'chkDeductMasterSwitch
        '
        Me.chkDeductMasterSwitch.AutoSize = True
        Me.chkDeductMasterSwitch.Location = New System.Drawing.Point(61, 406)
        Me.chkDeductMasterSwitch.Name = "chkDeductMasterSwitch"
        Me.chkDeductMasterSwitch.Size = New System.Drawing.Size(390, 17)
        Me.chkDeductMasterSwitch.TabIndex = 4
        Me.chkDeductMasterSwitch.Text = "When selected activity is created , SUBTRACT hours/days field:"
        Me.chkDeductMasterSwitch.UseVisualStyleBackColor = True
        Me.chkDeductMasterSwitch.Visible = False
        '
        'UiChkDisplayWarning
        '
        Me.UiChkDisplayWarning.Enabled = False
        Me.UiChkDisplayWarning.Location = New System.Drawing.Point(61, 344)
        Me.UiChkDisplayWarning.Name = "UiChkDisplayWarning"
        Me.UiChkDisplayWarning.Size = New System.Drawing.Size(339, 37)
        Me.UiChkDisplayWarning.TabIndex = 6
        Me.UiChkDisplayWarning.Text = "Warn if displaying two appointmens when we have mupltiple columns"
        Me.UiChkDisplayWarning.Visible = False
        '
        'fontDialog1
        '
        Me.fontDialog1.FontMustExist = True
        '
        'btnPaper
        '
        Me.btnPaper.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPaper.Location = New System.Drawing.Point(503, 313)
        Me.btnPaper.Name = "btnPaper"
        Me.btnPaper.Size = New System.Drawing.Size(80, 24)
        Me.btnPaper.TabIndex = 15
        Me.btnPaper.Text = "Paper"
        Me.btnPaper.Visible = False
        '
        'cldStyle
        '
        Me.cldStyle.AnyColor = True
        '
        'Label31
        '
        Me.Label31.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label31.Location = New System.Drawing.Point(3, 17)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(328, 12)
        Me.Label31.TabIndex = 112
        Me.Label31.Text = "Network Version"
        '
        'TextBox1
        '
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Location = New System.Drawing.Point(6, 32)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(583, 32)
        Me.TextBox1.TabIndex = 117
        '
        'GroupPanel19
        '
        Me.GroupPanel19.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.GroupPanel19.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel19.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel19.Controls.Add(Me.radStartupSelected)
        Me.GroupPanel19.Controls.Add(Me.radStartupLast)
        Me.GroupPanel19.Controls.Add(Me.radStartupNone)
        Me.GroupPanel19.Controls.Add(Me.cboRememberView)
        Me.GroupPanel19.Location = New System.Drawing.Point(508, 155)
        Me.GroupPanel19.Name = "GroupPanel19"
        Me.GroupPanel19.Size = New System.Drawing.Size(275, 105)
        '
        '
        '
        Me.GroupPanel19.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel19.Style.BackColorGradientAngle = 90
        Me.GroupPanel19.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel19.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel19.Style.BorderBottomWidth = 1
        Me.GroupPanel19.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel19.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel19.Style.BorderLeftWidth = 1
        Me.GroupPanel19.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel19.Style.BorderRightWidth = 1
        Me.GroupPanel19.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel19.Style.BorderTopWidth = 1
        Me.GroupPanel19.Style.CornerDiameter = 4
        Me.GroupPanel19.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel19.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel19.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel19.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel19.TabIndex = 151
        Me.GroupPanel19.Text = "On Startup"
        '
        'radStartupSelected
        '
        Me.radStartupSelected.AutoSize = True
        Me.radStartupSelected.Location = New System.Drawing.Point(12, 53)
        Me.radStartupSelected.Name = "radStartupSelected"
        Me.radStartupSelected.Size = New System.Drawing.Size(85, 17)
        Me.radStartupSelected.TabIndex = 120
        Me.radStartupSelected.Text = "Always go to"
        Me.radStartupSelected.UseVisualStyleBackColor = True
        '
        'radStartupLast
        '
        Me.radStartupLast.AutoSize = True
        Me.radStartupLast.Location = New System.Drawing.Point(12, 30)
        Me.radStartupLast.Name = "radStartupLast"
        Me.radStartupLast.Size = New System.Drawing.Size(152, 17)
        Me.radStartupLast.TabIndex = 119
        Me.radStartupLast.Text = "Go to the last view opened"
        Me.radStartupLast.UseVisualStyleBackColor = True
        '
        'radStartupNone
        '
        Me.radStartupNone.AutoSize = True
        Me.radStartupNone.Checked = True
        Me.radStartupNone.Location = New System.Drawing.Point(12, 7)
        Me.radStartupNone.Name = "radStartupNone"
        Me.radStartupNone.Size = New System.Drawing.Size(173, 17)
        Me.radStartupNone.TabIndex = 118
        Me.radStartupNone.TabStop = True
        Me.radStartupNone.Text = "Go to ACT! default startup view"
        Me.radStartupNone.UseVisualStyleBackColor = True
        '
        'cboRememberView
        '
        Me.cboRememberView.Location = New System.Drawing.Point(108, 51)
        Me.cboRememberView.Name = "cboRememberView"
        Me.cboRememberView.Size = New System.Drawing.Size(145, 21)
        Me.cboRememberView.TabIndex = 117
        '
        'GroupPanel21
        '
        Me.GroupPanel21.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.GroupPanel21.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel21.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel21.Controls.Add(Me.Label49)
        Me.GroupPanel21.Location = New System.Drawing.Point(12, 406)
        Me.GroupPanel21.Name = "GroupPanel21"
        Me.GroupPanel21.Size = New System.Drawing.Size(772, 58)
        '
        '
        '
        Me.GroupPanel21.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel21.Style.BackColorGradientAngle = 90
        Me.GroupPanel21.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel21.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel21.Style.BorderBottomWidth = 1
        Me.GroupPanel21.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel21.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel21.Style.BorderLeftWidth = 1
        Me.GroupPanel21.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel21.Style.BorderRightWidth = 1
        Me.GroupPanel21.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel21.Style.BorderTopWidth = 1
        Me.GroupPanel21.Style.CornerDiameter = 4
        Me.GroupPanel21.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel21.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel21.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel21.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel21.TabIndex = 150
        Me.GroupPanel21.Text = "Legal"
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label49.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label49.Location = New System.Drawing.Point(9, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(754, 32)
        Me.Label49.TabIndex = 108
        Me.Label49.Text = resources.GetString("Label49.Text")
        '
        'GroupPanel22
        '
        Me.GroupPanel22.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.GroupPanel22.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel22.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel22.Controls.Add(Me.Label50)
        Me.GroupPanel22.Controls.Add(Me.UiColorButton1)
        Me.GroupPanel22.Controls.Add(Me.UiCheckBox1)
        Me.GroupPanel22.Controls.Add(Me.Label51)
        Me.GroupPanel22.Controls.Add(Me.Label52)
        Me.GroupPanel22.Controls.Add(Me.UiComboBox1)
        Me.GroupPanel22.Controls.Add(Me.Label53)
        Me.GroupPanel22.Controls.Add(Me.Label54)
        Me.GroupPanel22.Controls.Add(Me.Label55)
        Me.GroupPanel22.Controls.Add(Me.TextBox2)
        Me.GroupPanel22.Controls.Add(Me.Label56)
        Me.GroupPanel22.Controls.Add(Me.TextBox3)
        Me.GroupPanel22.Controls.Add(Me.Button1)
        Me.GroupPanel22.Controls.Add(Me.TextBox4)
        Me.GroupPanel22.Controls.Add(Me.Button2)
        Me.GroupPanel22.Location = New System.Drawing.Point(12, 18)
        Me.GroupPanel22.Name = "GroupPanel22"
        Me.GroupPanel22.Size = New System.Drawing.Size(772, 119)
        '
        '
        '
        Me.GroupPanel22.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel22.Style.BackColorGradientAngle = 90
        Me.GroupPanel22.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel22.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel22.Style.BorderBottomWidth = 1
        Me.GroupPanel22.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel22.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel22.Style.BorderLeftWidth = 1
        Me.GroupPanel22.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel22.Style.BorderRightWidth = 1
        Me.GroupPanel22.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel22.Style.BorderTopWidth = 1
        Me.GroupPanel22.Style.CornerDiameter = 4
        Me.GroupPanel22.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel22.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel22.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel22.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel22.TabIndex = 149
        Me.GroupPanel22.Text = "This product is licensed to:"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Location = New System.Drawing.Point(399, 19)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(52, 13)
        Me.Label50.TabIndex = 28
        Me.Label50.Text = "SEE INIT"
        Me.Label50.Visible = False
        '
        'UiColorButton1
        '
        '
        '
        '
        Me.UiColorButton1.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
        Me.UiColorButton1.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButton1.ColorPicker.Name = ""
        Me.UiColorButton1.ColorPicker.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButton1.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButton1.ColorPicker.TabIndex = 0
        Me.UiColorButton1.Location = New System.Drawing.Point(93, 63)
        Me.UiColorButton1.Name = "UiColorButton1"
        Me.UiColorButton1.SelectedColor = System.Drawing.Color.GhostWhite
        Me.UiColorButton1.Size = New System.Drawing.Size(162, 23)
        Me.UiColorButton1.TabIndex = 114
        '
        'UiCheckBox1
        '
        Me.UiCheckBox1.AutoSize = True
        Me.UiCheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.UiCheckBox1.Location = New System.Drawing.Point(16, 6)
        Me.UiCheckBox1.Name = "UiCheckBox1"
        Me.UiCheckBox1.Size = New System.Drawing.Size(178, 17)
        Me.UiCheckBox1.TabIndex = 107
        Me.UiCheckBox1.Text = "SEE INIT - APPLICATION TITLE"
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label51.Location = New System.Drawing.Point(12, 40)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(74, 18)
        Me.Label51.TabIndex = 113
        Me.Label51.Text = "Visual Style"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Location = New System.Drawing.Point(358, 67)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(34, 13)
        Me.Label52.TabIndex = 27
        Me.Label52.Text = "email:"
        '
        'UiComboBox1
        '
        Me.UiComboBox1.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiComboBox1.Location = New System.Drawing.Point(93, 38)
        Me.UiComboBox1.Name = "UiComboBox1"
        Me.UiComboBox1.Size = New System.Drawing.Size(162, 20)
        Me.UiComboBox1.TabIndex = 112
        Me.UiComboBox1.Text = "UiComboBox2"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Location = New System.Drawing.Point(345, 42)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(47, 13)
        Me.Label53.TabIndex = 21
        Me.Label53.Text = "Contact:"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Location = New System.Drawing.Point(399, 69)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(52, 13)
        Me.Label54.TabIndex = 30
        Me.Label54.Text = "SEE INIT"
        Me.Label54.Visible = False
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Location = New System.Drawing.Point(305, 18)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(76, 13)
        Me.Label55.TabIndex = 23
        Me.Label55.Text = "Serial Number:"
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(399, 12)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(211, 23)
        Me.TextBox2.TabIndex = 0
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Location = New System.Drawing.Point(399, 45)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(52, 13)
        Me.Label56.TabIndex = 29
        Me.Label56.Text = "SEE INIT"
        Me.Label56.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(399, 37)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(211, 23)
        Me.TextBox3.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(622, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(104, 26)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "&Register Now"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(399, 61)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(211, 23)
        Me.TextBox4.TabIndex = 2
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(622, 40)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(104, 26)
        Me.Button2.TabIndex = 111
        Me.Button2.Text = "&Purchase Now"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'GroupPanel23
        '
        Me.GroupPanel23.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.GroupPanel23.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel23.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel23.Controls.Add(Me.Label57)
        Me.GroupPanel23.Controls.Add(Me.UiChkACTOLDDB)
        Me.GroupPanel23.Location = New System.Drawing.Point(12, 155)
        Me.GroupPanel23.Name = "GroupPanel23"
        Me.GroupPanel23.Size = New System.Drawing.Size(474, 105)
        '
        '
        '
        Me.GroupPanel23.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel23.Style.BackColorGradientAngle = 90
        Me.GroupPanel23.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel23.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel23.Style.BorderBottomWidth = 1
        Me.GroupPanel23.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel23.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel23.Style.BorderLeftWidth = 1
        Me.GroupPanel23.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel23.Style.BorderRightWidth = 1
        Me.GroupPanel23.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel23.Style.BorderTopWidth = 1
        Me.GroupPanel23.Style.CornerDiameter = 4
        Me.GroupPanel23.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel23.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel23.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel23.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel23.TabIndex = 148
        Me.GroupPanel23.Text = "List Refresh Mode"
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label57.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label57.Location = New System.Drawing.Point(46, 29)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(355, 39)
        Me.Label57.TabIndex = 114
        Me.Label57.Text = "This option will speed up refreshes using OLE/DB driver from ACT! If you have any" & _
            " issues or errors refreshing the list please turn this option off."
        '
        'UiChkACTOLDDB
        '
        Me.UiChkACTOLDDB.AutoSize = True
        Me.UiChkACTOLDDB.BackColor = System.Drawing.Color.Transparent
        Me.UiChkACTOLDDB.Location = New System.Drawing.Point(16, 6)
        Me.UiChkACTOLDDB.Name = "UiChkACTOLDDB"
        Me.UiChkACTOLDDB.Size = New System.Drawing.Size(367, 17)
        Me.UiChkACTOLDDB.TabIndex = 114
        Me.UiChkACTOLDDB.Text = "Use the ACT! OLE/DB reaer when refreshing the lists. (Quicker refreshes)"
        '
        'GroupPanel24
        '
        Me.GroupPanel24.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.GroupPanel24.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel24.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel24.Controls.Add(Me.Label58)
        Me.GroupPanel24.Location = New System.Drawing.Point(12, 273)
        Me.GroupPanel24.Name = "GroupPanel24"
        Me.GroupPanel24.Size = New System.Drawing.Size(772, 113)
        '
        '
        '
        Me.GroupPanel24.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel24.Style.BackColorGradientAngle = 90
        Me.GroupPanel24.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel24.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel24.Style.BorderBottomWidth = 1
        Me.GroupPanel24.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel24.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel24.Style.BorderLeftWidth = 1
        Me.GroupPanel24.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel24.Style.BorderRightWidth = 1
        Me.GroupPanel24.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel24.Style.BorderTopWidth = 1
        Me.GroupPanel24.Style.CornerDiameter = 4
        Me.GroupPanel24.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel24.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel24.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel24.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel24.TabIndex = 149
        Me.GroupPanel24.Text = "Preference location"
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label58.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label58.Location = New System.Drawing.Point(14, 61)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(734, 35)
        Me.Label58.TabIndex = 124
        Me.Label58.Text = resources.GetString("Label58.Text")
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(236, 322)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 32)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Support"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(630, 322)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(120, 32)
        Me.uiBtnOK.TabIndex = 123
        Me.uiBtnOK.Text = "&Close"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.BackColor = System.Drawing.SystemColors.Control
        Me.Button4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(375, 322)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(140, 32)
        Me.Button4.TabIndex = 110
        Me.Button4.Text = "Feature Request"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'UiTab1
        '
        Me.UiTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UiTab1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiTab1.ImageList = Me.ImageListNav
        Me.UiTab1.ItemSize = New System.Drawing.Size(110, 30)
        Me.UiTab1.Location = New System.Drawing.Point(0, 0)
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.UiTab1.Office2007CustomColor = System.Drawing.Color.White
        Me.UiTab1.PageBorder = Janus.Windows.UI.Tab.PageBorder.None
        Me.UiTab1.Size = New System.Drawing.Size(850, 480)
        Me.UiTab1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.UiTab1.TabIndex = 113
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.TabAbout, Me.TabCalendar, Me.TabColumns, Me.TabTimeLine, Me.TabInvitations, Me.TabGeneral, Me.TabProjects, Me.TabRegistration})
        Me.UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Left
        Me.UiTab1.TextOrientation = Janus.Windows.UI.Tab.TextOrientation.Horizontal
        Me.UiTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2007
        '
        'ImageListNav
        '
        Me.ImageListNav.ImageStream = CType(resources.GetObject("ImageListNav.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListNav.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListNav.Images.SetKeyName(0, "About.bmp")
        Me.ImageListNav.Images.SetKeyName(1, "ColorPaintBrush.bmp")
        Me.ImageListNav.Images.SetKeyName(2, "Layouts.bmp")
        Me.ImageListNav.Images.SetKeyName(3, "General.bmp")
        Me.ImageListNav.Images.SetKeyName(4, "Projects.jpg")
        Me.ImageListNav.Images.SetKeyName(5, "Columns.bmp")
        Me.ImageListNav.Images.SetKeyName(6, "Help16.bmp")
        Me.ImageListNav.Images.SetKeyName(7, "TimeLine.bmp")
        Me.ImageListNav.Images.SetKeyName(8, "scheduling.bmp")
        Me.ImageListNav.Images.SetKeyName(9, "Appointment_InvitationGreenCircle.bmp")
        Me.ImageListNav.Images.SetKeyName(10, "Columns.bmp")
        Me.ImageListNav.Images.SetKeyName(11, "account.gif")
        '
        'TabAbout
        '
        Me.TabAbout.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.TabAbout.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.TabAbout.Controls.Add(Me.UsrPanelURLGallanex11)
        Me.TabAbout.Controls.Add(Me.btnPaper)
        Me.TabAbout.Controls.Add(Me.UiChkWeekMonthUniqCalendar)
        Me.TabAbout.Controls.Add(Me.UiChkDisplayWarning)
        Me.TabAbout.Controls.Add(Me.chkDeductMasterSwitch)
        Me.TabAbout.ImageKey = "About.bmp"
        Me.TabAbout.Key = "TabAbout"
        Me.TabAbout.Location = New System.Drawing.Point(112, 0)
        Me.TabAbout.Name = "TabAbout"
        Me.TabAbout.Size = New System.Drawing.Size(738, 480)
        Me.TabAbout.TabStop = True
        Me.TabAbout.Text = "About"
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.lblTimerInterval)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chkAutoRefresh)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uitbarTimerInterval)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(0, 186)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Auto refresh"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(738, 100)
        Me.UsrPanelUrlGallanex2.TabIndex = 179
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.txtPreferenceFolderPaths)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.UiChkSharedPreferences)
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(0, 87)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Preference location"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(738, 100)
        Me.UsrPanelUrlGallanex1.TabIndex = 178
        '
        'UsrPanelURLGallanex11
        '
        Me.UsrPanelURLGallanex11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelURLGallanex11.BackColor = System.Drawing.Color.White
        Me.UsrPanelURLGallanex11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelURLGallanex11.Controls.Add(Me.UiChkGradientFill)
        Me.UsrPanelURLGallanex11.Controls.Add(Me.UiChkFloat)
        Me.UsrPanelURLGallanex11.Controls.Add(Me.UiChkMasterSwitch)
        Me.UsrPanelURLGallanex11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelURLGallanex11.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelURLGallanex11.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelURLGallanex11.Name = "UsrPanelURLGallanex11"
        Me.UsrPanelURLGallanex11.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelURLGallanex11.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelURLGallanex11.PanelShowHelp = False
        Me.UsrPanelURLGallanex11.PanelShowVideo = False
        Me.UsrPanelURLGallanex11.PanelTitle = "About Calendar View"
        Me.UsrPanelURLGallanex11.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelURLGallanex11.Size = New System.Drawing.Size(738, 88)
        Me.UsrPanelURLGallanex11.TabIndex = 177
        '
        'UiChkMasterSwitch
        '
        Me.UiChkMasterSwitch.AutoSize = True
        Me.UiChkMasterSwitch.BackColor = System.Drawing.Color.Transparent
        Me.UiChkMasterSwitch.Location = New System.Drawing.Point(20, 45)
        Me.UiChkMasterSwitch.Name = "UiChkMasterSwitch"
        Me.UiChkMasterSwitch.Size = New System.Drawing.Size(250, 18)
        Me.UiChkMasterSwitch.TabIndex = 120
        Me.UiChkMasterSwitch.Text = "Activate calendar module ( Master switch )"
        '
        'TabCalendar
        '
        Me.TabCalendar.Controls.Add(Me.UsrPanelUrlGallanex3)
        Me.TabCalendar.Controls.Add(Me.UsrPanelUrlGallanex5)
        Me.TabCalendar.Controls.Add(Me.UsrPanelUrlGallanex4)
        Me.TabCalendar.ImageKey = "scheduling.bmp"
        Me.TabCalendar.Key = "TabCalendar"
        Me.TabCalendar.Location = New System.Drawing.Point(112, 0)
        Me.TabCalendar.Name = "TabCalendar"
        Me.TabCalendar.Size = New System.Drawing.Size(738, 480)
        Me.TabCalendar.TabStop = True
        Me.TabCalendar.Text = "Schedule"
        '
        'UsrPanelUrlGallanex3
        '
        Me.UsrPanelUrlGallanex3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsrPanelUrlGallanex3.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.Label33)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.UiColorButtonMonthAlt)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.lblDayViewFont)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.lblMonthFont)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.chkUniquePanelsPosition)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.lblWeekFont)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.lblDayFont)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.btnWeekColor)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.UiColorButtonDayNon)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.btnWeekfont)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.GroupBox2)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.UiColorButtonMonth)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.lblWeekColor)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.btnDayViewFont)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.Label48)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.UiColorButtonWeek)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.label7)
    End Sub
End Class
