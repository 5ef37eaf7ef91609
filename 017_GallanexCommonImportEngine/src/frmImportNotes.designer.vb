Partial Class frmImportNotes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportNotes))
        Me.ImportWizard = New DevComponents.DotNetBar.Wizard()
        Me.wizIntro = New DevComponents.DotNetBar.WizardPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.wizExcel = New DevComponents.DotNetBar.WizardPage()
        Me.btnLoadMapNoExcel = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkShowAll = New System.Windows.Forms.CheckBox()
        Me.cboSheetNames = New System.Windows.Forms.ComboBox()
        Me.lblExcelFile = New System.Windows.Forms.Label()
        Me.btnExcelPicker = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.wizTables = New DevComponents.DotNetBar.WizardPage()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.cboACTTableName = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.wizMap = New DevComponents.DotNetBar.WizardPage()
        Me.lblKey = New System.Windows.Forms.Label()
        Me.chkHeader = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnResetMapping = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.btnSaveMapping = New System.Windows.Forms.Button()
        Me.btnImportMapping = New System.Windows.Forms.Button()
        Me.lblLoadingfile = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.ImportWizard.SuspendLayout()
        Me.wizIntro.SuspendLayout()
        Me.wizExcel.SuspendLayout()
        Me.wizTables.SuspendLayout()
        Me.wizMap.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImportWizard
        '
        Me.ImportWizard.BackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.ImportWizard.BackgroundImage = CType(resources.GetObject("ImportWizard.BackgroundImage"), System.Drawing.Image)
        Me.ImportWizard.ButtonStyle = DevComponents.DotNetBar.eWizardStyle.Office2007
        Me.ImportWizard.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImportWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImportWizard.FinishButtonTabIndex = 3
        Me.ImportWizard.FinishButtonText = "Import Now"
        Me.ImportWizard.FooterStyle.BackColor = System.Drawing.Color.Transparent
        Me.ImportWizard.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.ImportWizard.HeaderCaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ImportWizard.HeaderDescriptionVisible = False
        Me.ImportWizard.HeaderHeight = 90
        Me.ImportWizard.HeaderImage = My.Resources.Resources.import_Wizard3
        Me.ImportWizard.HeaderImageAlignment = DevComponents.DotNetBar.eWizardTitleImageAlignment.Left
        Me.ImportWizard.HeaderImageSize = New System.Drawing.Size(48, 48)
        Me.ImportWizard.HeaderStyle.BackColor = System.Drawing.Color.Transparent
        Me.ImportWizard.HeaderStyle.BackColorGradientAngle = 90
        Me.ImportWizard.HeaderStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ImportWizard.HeaderStyle.BorderBottomColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.ImportWizard.HeaderStyle.BorderBottomWidth = 1
        Me.ImportWizard.HeaderStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.ImportWizard.HeaderStyle.BorderLeftWidth = 1
        Me.ImportWizard.HeaderStyle.BorderRightWidth = 1
        Me.ImportWizard.HeaderStyle.BorderTopWidth = 1
        Me.ImportWizard.HeaderStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.ImportWizard.HeaderStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ImportWizard.HeaderTitleIndent = 62
        Me.ImportWizard.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.ImportWizard.Location = New System.Drawing.Point(0, 0)
        Me.ImportWizard.Name = "ImportWizard"
        Me.ImportWizard.Size = New System.Drawing.Size(816, 549)
        Me.ImportWizard.TabIndex = 0
        Me.ImportWizard.WizardPages.AddRange(New DevComponents.DotNetBar.WizardPage() {Me.wizIntro, Me.wizExcel, Me.wizTables, Me.wizMap})
        '
        'wizIntro
        '
        Me.wizIntro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.wizIntro.BackColor = System.Drawing.Color.Transparent
        Me.wizIntro.Controls.Add(Me.Button1)
        Me.wizIntro.Controls.Add(Me.Label4)
        Me.wizIntro.Controls.Add(Me.Label5)
        Me.wizIntro.Controls.Add(Me.Label6)
        Me.wizIntro.Location = New System.Drawing.Point(7, 102)
        Me.wizIntro.Name = "wizIntro"
        Me.wizIntro.Size = New System.Drawing.Size(802, 389)
        Me.wizIntro.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(215, 144)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(171, 25)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Import Engine Version"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.Label4.Location = New System.Drawing.Point(210, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(578, 66)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Welcome to the Notes Import Wizard"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(210, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(577, 257)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "This wizard will guide you through the process of importing data into a the notes " & _
            "tab."
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(210, 366)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "To continue, click Next."
        '
        'wizExcel
        '
        Me.wizExcel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.wizExcel.AntiAlias = False
        Me.wizExcel.BackColor = System.Drawing.Color.Transparent
        Me.wizExcel.Controls.Add(Me.btnLoadMapNoExcel)
        Me.wizExcel.Controls.Add(Me.Label14)
        Me.wizExcel.Controls.Add(Me.Label2)
        Me.wizExcel.Controls.Add(Me.chkShowAll)
        Me.wizExcel.Controls.Add(Me.cboSheetNames)
        Me.wizExcel.Controls.Add(Me.lblExcelFile)
        Me.wizExcel.Controls.Add(Me.btnExcelPicker)
        Me.wizExcel.Controls.Add(Me.Label8)
        Me.wizExcel.Controls.Add(Me.Label9)
        Me.wizExcel.Location = New System.Drawing.Point(7, 102)
        Me.wizExcel.Name = "wizExcel"
        Me.wizExcel.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.wizExcel.PageDescription = "< Wizard step description >"
        Me.wizExcel.PageTitle = "Step 1 of 3"
        Me.wizExcel.Size = New System.Drawing.Size(802, 389)
        Me.wizExcel.TabIndex = 8
        '
        'btnLoadMapNoExcel
        '
        Me.btnLoadMapNoExcel.Location = New System.Drawing.Point(213, 341)
        Me.btnLoadMapNoExcel.Name = "btnLoadMapNoExcel"
        Me.btnLoadMapNoExcel.Size = New System.Drawing.Size(74, 27)
        Me.btnLoadMapNoExcel.TabIndex = 24
        Me.btnLoadMapNoExcel.Text = "Load Map"
        Me.btnLoadMapNoExcel.UseVisualStyleBackColor = True
        Me.btnLoadMapNoExcel.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(250, 128)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 13)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "File Path"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(250, 270)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Sheet Name"
        '
        'chkShowAll
        '
        Me.chkShowAll.AutoSize = True
        Me.chkShowAll.Location = New System.Drawing.Point(111, 47)
        Me.chkShowAll.Name = "chkShowAll"
        Me.chkShowAll.Size = New System.Drawing.Size(66, 17)
        Me.chkShowAll.TabIndex = 16
        Me.chkShowAll.Text = "Show all"
        Me.chkShowAll.UseVisualStyleBackColor = True
        Me.chkShowAll.Visible = False
        '
        'cboSheetNames
        '
        Me.cboSheetNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSheetNames.FormattingEnabled = True
        Me.cboSheetNames.Location = New System.Drawing.Point(250, 287)
        Me.cboSheetNames.Name = "cboSheetNames"
        Me.cboSheetNames.Size = New System.Drawing.Size(167, 21)
        Me.cboSheetNames.TabIndex = 19
        '
        'lblExcelFile
        '
        Me.lblExcelFile.BackColor = System.Drawing.Color.White
        Me.lblExcelFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblExcelFile.Location = New System.Drawing.Point(250, 145)
        Me.lblExcelFile.Name = "lblExcelFile"
        Me.lblExcelFile.Size = New System.Drawing.Size(398, 23)
        Me.lblExcelFile.TabIndex = 20
        Me.lblExcelFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnExcelPicker
        '
        Me.btnExcelPicker.Location = New System.Drawing.Point(654, 145)
        Me.btnExcelPicker.Name = "btnExcelPicker"
        Me.btnExcelPicker.Size = New System.Drawing.Size(72, 23)
        Me.btnExcelPicker.TabIndex = 15
        Me.btnExcelPicker.Text = "Browse"
        Me.btnExcelPicker.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.Label8.Location = New System.Drawing.Point(210, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(578, 66)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Select the source Excel file to import."
        '
        'Label9
        '
        Me.Label9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(210, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(577, 257)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Use the [Browse] button below to locate the Excel (*.xls)  file on the hard drive" & _
            ". " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13)  _
            & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Select the Excel sheet where your data is located. 'Sheet1' is default."
        '
        'wizTables
        '
        Me.wizTables.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.wizTables.AntiAlias = False
        Me.wizTables.BackColor = System.Drawing.Color.Transparent
        Me.wizTables.Controls.Add(Me.Label7)
        Me.wizTables.Controls.Add(Me.ComboBox1)
        Me.wizTables.Controls.Add(Me.cboACTTableName)
        Me.wizTables.Controls.Add(Me.Label3)
        Me.wizTables.Controls.Add(Me.Label10)
        Me.wizTables.Controls.Add(Me.Label11)
        Me.wizTables.Location = New System.Drawing.Point(7, 102)
        Me.wizTables.Name = "wizTables"
        Me.wizTables.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.wizTables.PageDescription = "< Wizard step description >"
        Me.wizTables.PageTitle = "Step 2 of 3"
        Me.wizTables.Size = New System.Drawing.Size(802, 389)
        Me.wizTables.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(250, 296)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Merge Option"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Do Not Change ( Do nothing ) ", "Replace with Excel Source ( Overwrite )"})
        Me.ComboBox1.Location = New System.Drawing.Point(250, 314)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(313, 21)
        Me.ComboBox1.TabIndex = 23
        '
        'cboACTTableName
        '
        Me.cboACTTableName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboACTTableName.FormattingEnabled = True
        Me.cboACTTableName.Location = New System.Drawing.Point(250, 153)
        Me.cboACTTableName.Name = "cboACTTableName"
        Me.cboACTTableName.Size = New System.Drawing.Size(313, 21)
        Me.cboACTTableName.TabIndex = 22
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(250, 137)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "ACT Table Name"
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.Label10.Location = New System.Drawing.Point(210, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(578, 66)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Select the tables to import into."
        '
        'Label11
        '
        Me.Label11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(210, 100)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(577, 257)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Use the dropdowns below to select the tables to import the Excel data into." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13)  _
            & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Select action to be performed if source record matches destination record."
        '
        'wizMap
        '
        Me.wizMap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.wizMap.AntiAlias = False
        Me.wizMap.BackColor = System.Drawing.Color.Transparent
        Me.wizMap.Controls.Add(Me.lblKey)
        Me.wizMap.Controls.Add(Me.chkHeader)
        Me.wizMap.Controls.Add(Me.Label12)
        Me.wizMap.Controls.Add(Me.Label13)
        Me.wizMap.Controls.Add(Me.btnResetMapping)
        Me.wizMap.Controls.Add(Me.DataGridView1)
        Me.wizMap.Controls.Add(Me.btnSaveMapping)
        Me.wizMap.Controls.Add(Me.btnImportMapping)
        Me.wizMap.Location = New System.Drawing.Point(7, 102)
        Me.wizMap.Name = "wizMap"
        Me.wizMap.PageDescription = "< Wizard step description >"
        Me.wizMap.PageTitle = "Step 3 of 3"
        Me.wizMap.Size = New System.Drawing.Size(802, 389)
        Me.wizMap.TabIndex = 10
        '
        'lblKey
        '
        Me.lblKey.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKey.BackColor = System.Drawing.Color.Transparent
        Me.lblKey.Location = New System.Drawing.Point(211, 128)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(443, 17)
        Me.lblKey.TabIndex = 20
        Me.lblKey.Text = "NOTE - The first parent field selected will be the import key into the parent tab" & _
            "le."
        '
        'chkHeader
        '
        Me.chkHeader.AutoSize = True
        Me.chkHeader.Checked = True
        Me.chkHeader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHeader.Location = New System.Drawing.Point(609, 89)
        Me.chkHeader.Name = "chkHeader"
        Me.chkHeader.Size = New System.Drawing.Size(100, 17)
        Me.chkHeader.TabIndex = 19
        Me.chkHeader.Text = "Header first row"
        Me.chkHeader.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.Label12.Location = New System.Drawing.Point(210, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(578, 66)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "Map Excel fields to ACT! fields."
        '
        'Label13
        '
        Me.Label13.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(212, 84)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(578, 44)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Use the list below to map each Excel field into the appropriate ACT! field. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click the [Import " & _
            "Now] button when finished."
        '
        'btnResetMapping
        '
        Me.btnResetMapping.Location = New System.Drawing.Point(719, 150)
        Me.btnResetMapping.Name = "btnResetMapping"
        Me.btnResetMapping.Size = New System.Drawing.Size(74, 27)
        Me.btnResetMapping.TabIndex = 16
        Me.btnResetMapping.Text = "Reset Map"
        Me.btnResetMapping.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.Location = New System.Drawing.Point(213, 149)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(496, 219)
        Me.DataGridView1.TabIndex = 15
        '
        'btnSaveMapping
        '
        Me.btnSaveMapping.Location = New System.Drawing.Point(719, 219)
        Me.btnSaveMapping.Name = "btnSaveMapping"
        Me.btnSaveMapping.Size = New System.Drawing.Size(74, 27)
        Me.btnSaveMapping.TabIndex = 15
        Me.btnSaveMapping.Text = "Save Map"
        Me.btnSaveMapping.UseVisualStyleBackColor = True
        '
        'btnImportMapping
        '
        Me.btnImportMapping.Location = New System.Drawing.Point(719, 184)
        Me.btnImportMapping.Name = "btnImportMapping"
        Me.btnImportMapping.Size = New System.Drawing.Size(74, 27)
        Me.btnImportMapping.TabIndex = 14
        Me.btnImportMapping.Text = "Load Map"
        Me.btnImportMapping.UseVisualStyleBackColor = True
        '
        'lblLoadingfile
        '
        Me.lblLoadingfile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoadingfile.BackColor = System.Drawing.Color.Transparent
        Me.lblLoadingfile.ForeColor = System.Drawing.Color.Red
        Me.lblLoadingfile.Location = New System.Drawing.Point(573, 498)
        Me.lblLoadingfile.Name = "lblLoadingfile"
        Me.lblLoadingfile.Size = New System.Drawing.Size(167, 14)
        Me.lblLoadingfile.TabIndex = 27
        Me.lblLoadingfile.Text = "Loading Excel file. Please wait..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblLoadingfile.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(222, 43)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(494, 23)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 28
        Me.ProgressBar1.Visible = False
        '
        'lblProgress
        '
        Me.lblProgress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProgress.AutoSize = True
        Me.lblProgress.BackColor = System.Drawing.Color.Transparent
        Me.lblProgress.ForeColor = System.Drawing.Color.Red
        Me.lblProgress.Location = New System.Drawing.Point(219, 26)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(50, 13)
        Me.lblProgress.TabIndex = 29
        Me.lblProgress.Text = "Importing"
        Me.lblProgress.Visible = False
        '
        'frmImportNotes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(816, 549)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblLoadingfile)
        Me.Controls.Add(Me.ImportWizard)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportNotes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Wizard"
        Me.ImportWizard.ResumeLayout(False)
        Me.wizIntro.ResumeLayout(False)
        Me.wizExcel.ResumeLayout(False)
        Me.wizExcel.PerformLayout()
        Me.wizTables.ResumeLayout(False)
        Me.wizTables.PerformLayout()
        Me.wizMap.ResumeLayout(False)
        Me.wizMap.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
