Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImporter))
        Me.lblLoadingfile = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblProgress = New System.Windows.Forms.Label
        Me.ImportWizard = New DevComponents.DotNetBar.Wizard
        Me.wizIntro = New DevComponents.DotNetBar.WizardPage
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.wizExcel = New DevComponents.DotNetBar.WizardPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnLoadMapNoExcel = New System.Windows.Forms.Button
        Me.chkShowAll = New System.Windows.Forms.CheckBox
        Me.cboSheetNames = New System.Windows.Forms.ComboBox
        Me.lblExcelFile = New System.Windows.Forms.Label
        Me.btnExcelPicker = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.wizTables = New DevComponents.DotNetBar.WizardPage
        Me.lblCustomRecord = New System.Windows.Forms.Label
        Me.cbxAttachMultipleEntitiesToCustomTable = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboChildRecordMerge = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.cboParentRecordMerge = New System.Windows.Forms.ComboBox
        Me.cboACTTableName = New System.Windows.Forms.ComboBox
        Me.cboCustomTableNames = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.wizMap = New DevComponents.DotNetBar.WizardPage
        Me.btnImportMapping = New System.Windows.Forms.Button
        Me.btnResetMapping = New System.Windows.Forms.Button
        Me.lblKey = New System.Windows.Forms.Label
        Me.chkHeader = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.btnSaveMapping = New System.Windows.Forms.Button
        Me.bgwContact = New System.ComponentModel.BackgroundWorker
        Me.bgwCompany = New System.ComponentModel.BackgroundWorker
        Me.bgwGroup = New System.ComponentModel.BackgroundWorker
        Me.bgwOpportunity = New System.ComponentModel.BackgroundWorker
        Me.ImportWizard.SuspendLayout()
        Me.wizIntro.SuspendLayout()
        Me.wizExcel.SuspendLayout()
        Me.wizTables.SuspendLayout()
        Me.wizMap.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLoadingfile
        '
        Me.lblLoadingfile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLoadingfile.BackColor = System.Drawing.Color.Transparent
        Me.lblLoadingfile.ForeColor = System.Drawing.Color.Red
        Me.lblLoadingfile.Location = New System.Drawing.Point(238, 546)
        Me.lblLoadingfile.Name = "lblLoadingfile"
        Me.lblLoadingfile.Size = New System.Drawing.Size(163, 17)
        Me.lblLoadingfile.TabIndex = 27
        Me.lblLoadingfile.Text = "Loading Excel file. Please wait..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblLoadingfile.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(96, 535)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(249, 23)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 28
        Me.ProgressBar1.Visible = False
        '
        'lblProgress
        '
        Me.lblProgress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProgress.BackColor = System.Drawing.Color.Transparent
        Me.lblProgress.ForeColor = System.Drawing.Color.Red
        Me.lblProgress.Location = New System.Drawing.Point(96, 561)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(241, 14)
        Me.lblProgress.TabIndex = 29
        Me.lblProgress.Text = "Importing"
        Me.lblProgress.Visible = False
        '
        'ImportWizard
        '
        Me.ImportWizard.BackColor = System.Drawing.SystemColors.Control
        Me.ImportWizard.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImportWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImportWizard.FinishButtonTabIndex = 3
        Me.ImportWizard.FinishButtonText = "Import Now"
        '
        '
        '
        Me.ImportWizard.FooterStyle.BackColor = System.Drawing.SystemColors.Control
        Me.ImportWizard.FooterStyle.BackColorGradientAngle = 90
        Me.ImportWizard.FooterStyle.BorderBottomWidth = 1
        Me.ImportWizard.FooterStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.ImportWizard.FooterStyle.BorderLeftWidth = 1
        Me.ImportWizard.FooterStyle.BorderRightWidth = 1
        Me.ImportWizard.FooterStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Etched
        Me.ImportWizard.FooterStyle.BorderTopColor = System.Drawing.SystemColors.Control
        Me.ImportWizard.FooterStyle.BorderTopWidth = 1
        Me.ImportWizard.FooterStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.ImportWizard.FooterStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ImportWizard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ImportWizard.HeaderCaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ImportWizard.HeaderImage = My.Resources.Resources.import_Wizard3
        Me.ImportWizard.HeaderImageSize = New System.Drawing.Size(48, 48)
        '
        '
        '
        Me.ImportWizard.HeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ImportWizard.HeaderStyle.BackColorGradientAngle = 90
        Me.ImportWizard.HeaderStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Etched
        Me.ImportWizard.HeaderStyle.BorderBottomWidth = 1
        Me.ImportWizard.HeaderStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.ImportWizard.HeaderStyle.BorderLeftWidth = 1
        Me.ImportWizard.HeaderStyle.BorderRightWidth = 1
        Me.ImportWizard.HeaderStyle.BorderTopWidth = 1
        Me.ImportWizard.HeaderStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.ImportWizard.HeaderStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ImportWizard.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.ImportWizard.Location = New System.Drawing.Point(0, 0)
        Me.ImportWizard.Name = "ImportWizard"
        Me.ImportWizard.Size = New System.Drawing.Size(758, 577)
        Me.ImportWizard.TabIndex = 0
        Me.ImportWizard.WizardPages.AddRange(New DevComponents.DotNetBar.WizardPage() {Me.wizIntro, Me.wizExcel, Me.wizTables, Me.wizMap})
        '
        'wizIntro
        '
        Me.wizIntro.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wizIntro.Controls.Add(Me.Button1)
        Me.wizIntro.Controls.Add(Me.Label4)
        Me.wizIntro.Controls.Add(Me.Label5)
        Me.wizIntro.Controls.Add(Me.Label6)
        Me.wizIntro.Location = New System.Drawing.Point(7, 72)
        Me.wizIntro.Name = "wizIntro"
        Me.wizIntro.Size = New System.Drawing.Size(744, 447)
        Me.wizIntro.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(113, 144)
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
        Me.Label4.Location = New System.Drawing.Point(100, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(520, 66)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Welcome to the Custom Tables Import Wizard"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(100, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(519, 314)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "This wizard will guide you through the process of importing data into a custom ta" & _
            "ble."
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(102, 423)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "To continue, click Next."
        '
        'wizExcel
        '
        Me.wizExcel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wizExcel.AntiAlias = False
        Me.wizExcel.Controls.Add(Me.Label2)
        Me.wizExcel.Controls.Add(Me.btnLoadMapNoExcel)
        Me.wizExcel.Controls.Add(Me.chkShowAll)
        Me.wizExcel.Controls.Add(Me.cboSheetNames)
        Me.wizExcel.Controls.Add(Me.lblExcelFile)
        Me.wizExcel.Controls.Add(Me.btnExcelPicker)
        Me.wizExcel.Controls.Add(Me.Label8)
        Me.wizExcel.Controls.Add(Me.Label9)
        Me.wizExcel.Controls.Add(Me.Label14)
        Me.wizExcel.Location = New System.Drawing.Point(7, 72)
        Me.wizExcel.Name = "wizExcel"
        Me.wizExcel.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.wizExcel.PageDescription = "Select Source File"
        Me.wizExcel.PageTitle = "Step 1 of 3"
        Me.wizExcel.Size = New System.Drawing.Size(744, 447)
        Me.wizExcel.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(76, 229)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(332, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Select the Excel sheet where your data is located. 'Sheet1' is default."
        '
        'btnLoadMapNoExcel
        '
        Me.btnLoadMapNoExcel.Location = New System.Drawing.Point(187, 387)
        Me.btnLoadMapNoExcel.Name = "btnLoadMapNoExcel"
        Me.btnLoadMapNoExcel.Size = New System.Drawing.Size(74, 27)
        Me.btnLoadMapNoExcel.TabIndex = 24
        Me.btnLoadMapNoExcel.Text = "Load Map"
        Me.btnLoadMapNoExcel.UseVisualStyleBackColor = True
        Me.btnLoadMapNoExcel.Visible = False
        '
        'chkShowAll
        '
        Me.chkShowAll.AutoSize = True
        Me.chkShowAll.Location = New System.Drawing.Point(99, 392)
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
        Me.cboSheetNames.Location = New System.Drawing.Point(98, 255)
        Me.cboSheetNames.Name = "cboSheetNames"
        Me.cboSheetNames.Size = New System.Drawing.Size(166, 21)
        Me.cboSheetNames.TabIndex = 19
        '
        'lblExcelFile
        '
        Me.lblExcelFile.BackColor = System.Drawing.Color.White
        Me.lblExcelFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblExcelFile.Location = New System.Drawing.Point(98, 145)
        Me.lblExcelFile.Name = "lblExcelFile"
        Me.lblExcelFile.Size = New System.Drawing.Size(566, 23)
        Me.lblExcelFile.TabIndex = 20
        Me.lblExcelFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnExcelPicker
        '
        Me.btnExcelPicker.Location = New System.Drawing.Point(591, 119)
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
        Me.Label8.Location = New System.Drawing.Point(75, 28)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(520, 40)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Select the source Excel file to import."
        '
        'Label9
        '
        Me.Label9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(75, 90)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(379, 13)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Use the [Browse] button below to locate the Excel (*.xls)  file on the hard drive" & _
            ". "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(97, 129)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 13)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "File Path"
        '
        'wizTables
        '
        Me.wizTables.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wizTables.AntiAlias = False
        Me.wizTables.Controls.Add(Me.lblCustomRecord)
        Me.wizTables.Controls.Add(Me.cbxAttachMultipleEntitiesToCustomTable)
        Me.wizTables.Controls.Add(Me.Label7)
        Me.wizTables.Controls.Add(Me.cboChildRecordMerge)
        Me.wizTables.Controls.Add(Me.Label15)
        Me.wizTables.Controls.Add(Me.cboParentRecordMerge)
        Me.wizTables.Controls.Add(Me.cboACTTableName)
        Me.wizTables.Controls.Add(Me.cboCustomTableNames)
        Me.wizTables.Controls.Add(Me.Label3)
        Me.wizTables.Controls.Add(Me.Label1)
        Me.wizTables.Controls.Add(Me.Label10)
        Me.wizTables.Controls.Add(Me.Label11)
        Me.wizTables.Location = New System.Drawing.Point(7, 72)
        Me.wizTables.Name = "wizTables"
        Me.wizTables.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True
        Me.wizTables.PageDescription = "Select Tables"
        Me.wizTables.PageTitle = "Step 2 of 3"
        Me.wizTables.Size = New System.Drawing.Size(744, 447)
        Me.wizTables.TabIndex = 9
        '
        'lblCustomRecord
        '
        Me.lblCustomRecord.Location = New System.Drawing.Point(217, 367)
        Me.lblCustomRecord.Name = "lblCustomRecord"
        Me.lblCustomRecord.Size = New System.Drawing.Size(235, 40)
        Me.lblCustomRecord.TabIndex = 31
        Me.lblCustomRecord.Text = "If custom record is found, attach mulitple entities to the record (key must be se" & _
            "t for custom table)."
        '
        'cbxAttachMultipleEntitiesToCustomTable
        '
        Me.cbxAttachMultipleEntitiesToCustomTable.AutoSize = True
        Me.cbxAttachMultipleEntitiesToCustomTable.Location = New System.Drawing.Point(195, 368)
        Me.cbxAttachMultipleEntitiesToCustomTable.Name = "cbxAttachMultipleEntitiesToCustomTable"
        Me.cbxAttachMultipleEntitiesToCustomTable.Size = New System.Drawing.Size(15, 14)
        Me.cbxAttachMultipleEntitiesToCustomTable.TabIndex = 30
        Me.cbxAttachMultipleEntitiesToCustomTable.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(195, 321)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(257, 13)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Action to be performed if source matches destination."
        '
        'cboChildRecordMerge
        '
        Me.cboChildRecordMerge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChildRecordMerge.FormattingEnabled = True
        Me.cboChildRecordMerge.Items.AddRange(New Object() {"Do Not Change ( Do nothing ) ", "Replace with Source ( Overwrite )"})
        Me.cboChildRecordMerge.Location = New System.Drawing.Point(195, 340)
        Me.cboChildRecordMerge.Name = "cboChildRecordMerge"
        Me.cboChildRecordMerge.Size = New System.Drawing.Size(257, 21)
        Me.cboChildRecordMerge.TabIndex = 28
        '
        'Label15
        '
        Me.Label15.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(192, 192)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(257, 13)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "Action to be performed if source matches destination."
        '
        'cboParentRecordMerge
        '
        Me.cboParentRecordMerge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParentRecordMerge.FormattingEnabled = True
        Me.cboParentRecordMerge.Items.AddRange(New Object() {"Do Not Change ( Do nothing ) ", "Replace with Source ( Overwrite )"})
        Me.cboParentRecordMerge.Location = New System.Drawing.Point(192, 211)
        Me.cboParentRecordMerge.Name = "cboParentRecordMerge"
        Me.cboParentRecordMerge.Size = New System.Drawing.Size(257, 21)
        Me.cboParentRecordMerge.TabIndex = 23
        '
        'cboACTTableName
        '
        Me.cboACTTableName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboACTTableName.FormattingEnabled = True
        Me.cboACTTableName.Location = New System.Drawing.Point(136, 152)
        Me.cboACTTableName.Name = "cboACTTableName"
        Me.cboACTTableName.Size = New System.Drawing.Size(313, 21)
        Me.cboACTTableName.TabIndex = 22
        '
        'cboCustomTableNames
        '
        Me.cboCustomTableNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCustomTableNames.FormattingEnabled = True
        Me.cboCustomTableNames.Location = New System.Drawing.Point(136, 281)
        Me.cboCustomTableNames.Name = "cboCustomTableNames"
        Me.cboCustomTableNames.Size = New System.Drawing.Size(313, 21)
        Me.cboCustomTableNames.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(136, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "ACT Table Name"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(136, 265)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Custom Table Name"
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.Label10.Location = New System.Drawing.Point(75, 28)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(520, 44)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Select the tables to import into."
        '
        'Label11
        '
        Me.Label11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(75, 99)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(359, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Use the dropdowns below to select the tables to import the Excel data into."
        '
        'wizMap
        '
        Me.wizMap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wizMap.AntiAlias = False
        Me.wizMap.Controls.Add(Me.btnImportMapping)
        Me.wizMap.Controls.Add(Me.btnResetMapping)
        Me.wizMap.Controls.Add(Me.lblKey)
        Me.wizMap.Controls.Add(Me.chkHeader)
        Me.wizMap.Controls.Add(Me.Label12)
        Me.wizMap.Controls.Add(Me.Label13)
        Me.wizMap.Controls.Add(Me.DataGridView1)
        Me.wizMap.Controls.Add(Me.btnSaveMapping)
        Me.wizMap.Location = New System.Drawing.Point(7, 72)
        Me.wizMap.Name = "wizMap"
        Me.wizMap.PageDescription = "Map Fields"
        Me.wizMap.PageTitle = "Step 3 of 3"
        Me.wizMap.Size = New System.Drawing.Size(744, 447)
        Me.wizMap.TabIndex = 10
        '
        'btnImportMapping
        '
        Me.btnImportMapping.Location = New System.Drawing.Point(550, 128)
        Me.btnImportMapping.Name = "btnImportMapping"
        Me.btnImportMapping.Size = New System.Drawing.Size(74, 27)
        Me.btnImportMapping.TabIndex = 14
        Me.btnImportMapping.Text = "Load Map"
        Me.btnImportMapping.UseVisualStyleBackColor = True
        '
        'btnResetMapping
        '
        Me.btnResetMapping.Location = New System.Drawing.Point(472, 128)
        Me.btnResetMapping.Name = "btnResetMapping"
        Me.btnResetMapping.Size = New System.Drawing.Size(74, 27)
        Me.btnResetMapping.TabIndex = 16
        Me.btnResetMapping.Text = "Reset Map"
        Me.btnResetMapping.UseVisualStyleBackColor = True
        '
        'lblKey
        '
        Me.lblKey.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKey.BackColor = System.Drawing.Color.Transparent
        Me.lblKey.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblKey.Location = New System.Drawing.Point(75, 135)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(360, 20)
        Me.lblKey.TabIndex = 20
        Me.lblKey.Text = "NOTE - Remember to select your KEY fields to match incoming data!"
        '
        'chkHeader
        '
        Me.chkHeader.AutoSize = True
        Me.chkHeader.Checked = True
        Me.chkHeader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHeader.Location = New System.Drawing.Point(503, 79)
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
        Me.Label12.Location = New System.Drawing.Point(75, 28)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(520, 28)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "Map Excel fields to ACT! fields."
        '
        'Label13
        '
        Me.Label13.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(75, 80)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(374, 28)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Use the list below to map each Excel field into the appropriate ACT! field. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click t" & _
            "he [Import Now] button when finished."
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.Location = New System.Drawing.Point(75, 162)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(628, 282)
        Me.DataGridView1.TabIndex = 15
        '
        'btnSaveMapping
        '
        Me.btnSaveMapping.Location = New System.Drawing.Point(628, 128)
        Me.btnSaveMapping.Name = "btnSaveMapping"
        Me.btnSaveMapping.Size = New System.Drawing.Size(74, 27)
        Me.btnSaveMapping.TabIndex = 15
        Me.btnSaveMapping.Text = "Save Map"
        Me.btnSaveMapping.UseVisualStyleBackColor = True
        '
        'frmImporter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(758, 577)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblLoadingfile)
        Me.Controls.Add(Me.ImportWizard)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImporter"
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

    End Sub

End Class
