<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMathFunctionEdit
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMathFunctionEdit))
        Me.Label4 = New System.Windows.Forms.Label
        Me.uiBtnTest = New Janus.Windows.EditControls.UIButton
        Me.spnOrder = New System.Windows.Forms.NumericUpDown
        Me.UibtnAddField = New Janus.Windows.EditControls.UIButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.lstFields = New System.Windows.Forms.ListBox
        Me.cboContactFieldsLogical = New System.Windows.Forms.ComboBox
        Me.cboContactFields = New System.Windows.Forms.ComboBox
        Me.txtName = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.UiBtnCancel = New Janus.Windows.EditControls.UIButton
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton
        Me.odsViewNames = New System.Data.DataSet
        Me.ViewNames = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.pnlScheduleDayWeek = New DevExpress.XtraEditors.GroupControl
        Me.chkRunonStartup = New System.Windows.Forms.CheckBox
        Me.chkActiveFormClose = New System.Windows.Forms.CheckBox
        Me.chkActiveFormOpen = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkActiveFieldChanged = New System.Windows.Forms.CheckBox
        Me.chkActive = New System.Windows.Forms.CheckBox
        Me.UiBtnInsertParameters = New Janus.Windows.EditControls.UIButton
        Me.UiBtnInsertFieldReplace = New Janus.Windows.EditControls.UIButton
        Me.UiBtnInsertDateDiff = New Janus.Windows.EditControls.UIButton
        Me.UiBtnInsertIFElseDate = New Janus.Windows.EditControls.UIButton
        Me.UiBtnInsertIFElseString = New Janus.Windows.EditControls.UIButton
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.SyntaxEditorControl1 = New DevExpress.XtraRichEdit.RichEditControl
        Me.lstTables = New System.Windows.Forms.ListBox
        Me.uiBtnAddMultiplication = New Janus.Windows.EditControls.UIButton
        Me.uiBtnAddDivide = New Janus.Windows.EditControls.UIButton
        Me.uiBtnAddMinus = New Janus.Windows.EditControls.UIButton
        Me.uiBtnAddPlus = New Janus.Windows.EditControls.UIButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.UiButtonLineNumbers = New Janus.Windows.EditControls.UIButton
        CType(Me.spnOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.odsViewNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ViewNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlScheduleDayWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlScheduleDayWeek.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(360, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(132, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "If field 'true' do not apply:"
        '
        'uiBtnTest
        '
        Me.uiBtnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnTest.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnTest.Image = CType(resources.GetObject("uiBtnTest.Image"), System.Drawing.Image)
        Me.uiBtnTest.Location = New System.Drawing.Point(869, 267)
        Me.uiBtnTest.Name = "uiBtnTest"
        Me.uiBtnTest.Size = New System.Drawing.Size(79, 30)
        Me.uiBtnTest.TabIndex = 4
        Me.uiBtnTest.Text = "Test"
        '
        'spnOrder
        '
        Me.spnOrder.Location = New System.Drawing.Point(498, 84)
        Me.spnOrder.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.spnOrder.Name = "spnOrder"
        Me.spnOrder.Size = New System.Drawing.Size(56, 21)
        Me.spnOrder.TabIndex = 18
        Me.spnOrder.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UibtnAddField
        '
        Me.UibtnAddField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UibtnAddField.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UibtnAddField.Image = CType(resources.GetObject("UibtnAddField.Image"), System.Drawing.Image)
        Me.UibtnAddField.Location = New System.Drawing.Point(637, 267)
        Me.UibtnAddField.Name = "UibtnAddField"
        Me.UibtnAddField.Size = New System.Drawing.Size(226, 30)
        Me.UibtnAddField.TabIndex = 3
        Me.UibtnAddField.Text = "Add selected field at cursor"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(416, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Order applied:"
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFields.Location = New System.Drawing.Point(216, 266)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(390, 186)
        Me.lstFields.Sorted = True
        Me.lstFields.TabIndex = 2
        '
        'cboContactFieldsLogical
        '
        Me.cboContactFieldsLogical.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContactFieldsLogical.FormattingEnabled = True
        Me.cboContactFieldsLogical.Location = New System.Drawing.Point(498, 56)
        Me.cboContactFieldsLogical.Name = "cboContactFieldsLogical"
        Me.cboContactFieldsLogical.Size = New System.Drawing.Size(200, 21)
        Me.cboContactFieldsLogical.TabIndex = 2
        '
        'cboContactFields
        '
        Me.cboContactFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContactFields.FormattingEnabled = True
        Me.cboContactFields.Location = New System.Drawing.Point(498, 27)
        Me.cboContactFields.Name = "cboContactFields"
        Me.cboContactFields.Size = New System.Drawing.Size(200, 21)
        Me.cboContactFields.TabIndex = 1
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(78, 29)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(244, 21)
        Me.txtName.TabIndex = 0
        Me.txtName.Text = "Untitled"
        Me.txtName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(426, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Result Field:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(31, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Name: "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiBtnCancel
        '
        Me.UiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UiBtnCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnCancel.Location = New System.Drawing.Point(881, 609)
        Me.UiBtnCancel.Name = "UiBtnCancel"
        Me.UiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.UiBtnCancel.TabIndex = 13
        Me.UiBtnCancel.Text = "&Cancel"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnSave.Location = New System.Drawing.Point(761, 609)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnSave.TabIndex = 12
        Me.uiBtnSave.Text = "&Save"
        '
        'odsViewNames
        '
        Me.odsViewNames.DataSetName = "odsViewNames"
        Me.odsViewNames.Tables.AddRange(New System.Data.DataTable() {Me.ViewNames})
        '
        'ViewNames
        '
        Me.ViewNames.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5})
        Me.ViewNames.TableName = "ViewNames"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Visible"
        Me.DataColumn1.DataType = GetType(Boolean)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "icon"
        Me.DataColumn2.DataType = GetType(Object)
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "ViewName"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "ViewKey"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "ImageKey"
        '
        'pnlScheduleDayWeek
        '
        Me.pnlScheduleDayWeek.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlScheduleDayWeek.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlScheduleDayWeek.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlScheduleDayWeek.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlScheduleDayWeek.Appearance.Options.UseBackColor = True
        Me.pnlScheduleDayWeek.Appearance.Options.UseBorderColor = True
        Me.pnlScheduleDayWeek.Controls.Add(Me.chkRunonStartup)
        Me.pnlScheduleDayWeek.Controls.Add(Me.chkActiveFormClose)
        Me.pnlScheduleDayWeek.Controls.Add(Me.chkActiveFormOpen)
        Me.pnlScheduleDayWeek.Controls.Add(Me.Label6)
        Me.pnlScheduleDayWeek.Controls.Add(Me.Label2)
        Me.pnlScheduleDayWeek.Controls.Add(Me.chkActiveFieldChanged)
        Me.pnlScheduleDayWeek.Controls.Add(Me.chkActive)
        Me.pnlScheduleDayWeek.Controls.Add(Me.Label3)
        Me.pnlScheduleDayWeek.Controls.Add(Me.Label1)
        Me.pnlScheduleDayWeek.Controls.Add(Me.txtName)
        Me.pnlScheduleDayWeek.Controls.Add(Me.cboContactFields)
        Me.pnlScheduleDayWeek.Controls.Add(Me.spnOrder)
        Me.pnlScheduleDayWeek.Controls.Add(Me.cboContactFieldsLogical)
        Me.pnlScheduleDayWeek.Controls.Add(Me.Label4)
        Me.pnlScheduleDayWeek.Controls.Add(Me.Label5)
        Me.pnlScheduleDayWeek.Location = New System.Drawing.Point(14, 14)
        Me.pnlScheduleDayWeek.Name = "pnlScheduleDayWeek"
        Me.pnlScheduleDayWeek.Size = New System.Drawing.Size(967, 111)
        Me.pnlScheduleDayWeek.TabIndex = 20
        Me.pnlScheduleDayWeek.Text = "Formula Properties"
        '
        'chkRunonStartup
        '
        Me.chkRunonStartup.AutoSize = True
        Me.chkRunonStartup.BackColor = System.Drawing.Color.Transparent
        Me.chkRunonStartup.Location = New System.Drawing.Point(180, 62)
        Me.chkRunonStartup.Name = "chkRunonStartup"
        Me.chkRunonStartup.Size = New System.Drawing.Size(105, 17)
        Me.chkRunonStartup.TabIndex = 25
        Me.chkRunonStartup.Text = "Run on schedule"
        Me.chkRunonStartup.UseVisualStyleBackColor = False
        '
        'chkActiveFormClose
        '
        Me.chkActiveFormClose.AutoSize = True
        Me.chkActiveFormClose.BackColor = System.Drawing.Color.Transparent
        Me.chkActiveFormClose.Location = New System.Drawing.Point(263, 85)
        Me.chkActiveFormClose.Name = "chkActiveFormClose"
        Me.chkActiveFormClose.Size = New System.Drawing.Size(85, 17)
        Me.chkActiveFormClose.TabIndex = 24
        Me.chkActiveFormClose.Text = "Form closing"
        Me.chkActiveFormClose.UseVisualStyleBackColor = False
        '
        'chkActiveFormOpen
        '
        Me.chkActiveFormOpen.AutoSize = True
        Me.chkActiveFormOpen.BackColor = System.Drawing.Color.Transparent
        Me.chkActiveFormOpen.Location = New System.Drawing.Point(180, 85)
        Me.chkActiveFormOpen.Name = "chkActiveFormOpen"
        Me.chkActiveFormOpen.Size = New System.Drawing.Size(77, 17)
        Me.chkActiveFormOpen.TabIndex = 23
        Me.chkActiveFormOpen.Text = "Form open"
        Me.chkActiveFormOpen.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(10, 86)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Run when:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(31, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Status:"
        '
        'chkActiveFieldChanged
        '
        Me.chkActiveFieldChanged.AutoSize = True
        Me.chkActiveFieldChanged.BackColor = System.Drawing.Color.Transparent
        Me.chkActiveFieldChanged.Location = New System.Drawing.Point(78, 85)
        Me.chkActiveFieldChanged.Name = "chkActiveFieldChanged"
        Me.chkActiveFieldChanged.Size = New System.Drawing.Size(96, 17)
        Me.chkActiveFieldChanged.TabIndex = 20
        Me.chkActiveFieldChanged.Text = "Value changed"
        Me.chkActiveFieldChanged.UseVisualStyleBackColor = False
        '
        'chkActive
        '
        Me.chkActive.AutoSize = True
        Me.chkActive.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Location = New System.Drawing.Point(78, 61)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(56, 17)
        Me.chkActive.TabIndex = 19
        Me.chkActive.Text = "Active"
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'UiBtnInsertParameters
        '
        Me.UiBtnInsertParameters.Font = New System.Drawing.Font("Verdana", 7.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnInsertParameters.Location = New System.Drawing.Point(20, 59)
        Me.UiBtnInsertParameters.Name = "UiBtnInsertParameters"
        Me.UiBtnInsertParameters.Size = New System.Drawing.Size(93, 32)
        Me.UiBtnInsertParameters.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.DimGray
        Me.UiBtnInsertParameters.TabIndex = 3
        Me.UiBtnInsertParameters.Text = "Parameters"
        '
        'UiBtnInsertFieldReplace
        '
        Me.UiBtnInsertFieldReplace.Font = New System.Drawing.Font("Verdana", 7.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnInsertFieldReplace.Location = New System.Drawing.Point(229, 20)
        Me.UiBtnInsertFieldReplace.Name = "UiBtnInsertFieldReplace"
        Me.UiBtnInsertFieldReplace.Size = New System.Drawing.Size(82, 32)
        Me.UiBtnInsertFieldReplace.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.DimGray
        Me.UiBtnInsertFieldReplace.TabIndex = 2
        Me.UiBtnInsertFieldReplace.Text = "Replace Field"
        '
        'UiBtnInsertDateDiff
        '
        Me.UiBtnInsertDateDiff.Font = New System.Drawing.Font("Verdana", 7.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnInsertDateDiff.Location = New System.Drawing.Point(120, 20)
        Me.UiBtnInsertDateDiff.Name = "UiBtnInsertDateDiff"
        Me.UiBtnInsertDateDiff.Size = New System.Drawing.Size(97, 32)
        Me.UiBtnInsertDateDiff.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.DimGray
        Me.UiBtnInsertDateDiff.TabIndex = 1
        Me.UiBtnInsertDateDiff.Text = "Date Difference"
        '
        'UiBtnInsertIFElseDate
        '
        Me.UiBtnInsertIFElseDate.Font = New System.Drawing.Font("Verdana", 7.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnInsertIFElseDate.Location = New System.Drawing.Point(121, 58)
        Me.UiBtnInsertIFElseDate.Name = "UiBtnInsertIFElseDate"
        Me.UiBtnInsertIFElseDate.Size = New System.Drawing.Size(97, 32)
        Me.UiBtnInsertIFElseDate.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.DimGray
        Me.UiBtnInsertIFElseDate.TabIndex = 4
        Me.UiBtnInsertIFElseDate.Text = "If/Else Date"
        '
        'UiBtnInsertIFElseString
        '
        Me.UiBtnInsertIFElseString.Font = New System.Drawing.Font("Verdana", 7.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnInsertIFElseString.Location = New System.Drawing.Point(20, 20)
        Me.UiBtnInsertIFElseString.Name = "UiBtnInsertIFElseString"
        Me.UiBtnInsertIFElseString.Size = New System.Drawing.Size(93, 32)
        Me.UiBtnInsertIFElseString.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.DimGray
        Me.UiBtnInsertIFElseString.TabIndex = 0
        Me.UiBtnInsertIFElseString.Text = "If/Else String"
        '
        'GroupControl1
        '
        Me.GroupControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.GroupControl1.Appearance.BackColor2 = System.Drawing.Color.White
        Me.GroupControl1.Appearance.BorderColor = System.Drawing.Color.White
        Me.GroupControl1.Appearance.Options.UseBackColor = True
        Me.GroupControl1.Appearance.Options.UseBorderColor = True
        Me.GroupControl1.Controls.Add(Me.SyntaxEditorControl1)
        Me.GroupControl1.Controls.Add(Me.lstTables)
        Me.GroupControl1.Controls.Add(Me.uiBtnAddMultiplication)
        Me.GroupControl1.Controls.Add(Me.uiBtnAddDivide)
        Me.GroupControl1.Controls.Add(Me.uiBtnAddMinus)
        Me.GroupControl1.Controls.Add(Me.uiBtnAddPlus)
        Me.GroupControl1.Controls.Add(Me.uiBtnTest)
        Me.GroupControl1.Controls.Add(Me.GroupBox1)
        Me.GroupControl1.Controls.Add(Me.lstFields)
        Me.GroupControl1.Controls.Add(Me.UibtnAddField)
        Me.GroupControl1.Location = New System.Drawing.Point(14, 131)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(967, 467)
        Me.GroupControl1.TabIndex = 21
        Me.GroupControl1.Text = "Formula"
        '
        'SyntaxEditorControl1
        '
        Me.SyntaxEditorControl1.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Draft
        Me.SyntaxEditorControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SyntaxEditorControl1.LayoutUnit = DevExpress.XtraRichEdit.DocumentLayoutUnit.Pixel
        Me.SyntaxEditorControl1.Location = New System.Drawing.Point(17, 37)
        Me.SyntaxEditorControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.SyntaxEditorControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SyntaxEditorControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.SyntaxEditorControl1.Name = "SyntaxEditorControl1"
        Me.SyntaxEditorControl1.Options.AutoCorrect.DetectUrls = False
        Me.SyntaxEditorControl1.Options.AutoCorrect.ReplaceTextAsYouType = False
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Bookmarks = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.CharacterStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.HeadersFooters = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Hyperlinks = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.InlinePictures = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Numbering.Bulleted = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Numbering.MultiLevel = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Numbering.Simple = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.ParagraphFormatting = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Paragraphs = DevExpress.XtraRichEdit.DocumentCapability.Enabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.ParagraphStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Sections = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Tables = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.TableStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentSaveOptions.CurrentFormat = DevExpress.XtraRichEdit.DocumentFormat.PlainText
        Me.SyntaxEditorControl1.Options.DocumentSaveOptions.DefaultFormat = DevExpress.XtraRichEdit.DocumentFormat.PlainText
        Me.SyntaxEditorControl1.Options.HorizontalRuler.Visibility = DevExpress.XtraRichEdit.RichEditRulerVisibility.Hidden
        Me.SyntaxEditorControl1.Size = New System.Drawing.Size(945, 194)
        Me.SyntaxEditorControl1.TabIndex = 11
        Me.SyntaxEditorControl1.Views.DraftView.AllowDisplayLineNumbers = True
        Me.SyntaxEditorControl1.Views.DraftView.Padding = New System.Windows.Forms.Padding(60, 4, 0, 0)
        '
        'lstTables
        '
        Me.lstTables.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstTables.Location = New System.Drawing.Point(17, 267)
        Me.lstTables.Name = "lstTables"
        Me.lstTables.Size = New System.Drawing.Size(184, 186)
        Me.lstTables.Sorted = True
        Me.lstTables.TabIndex = 10
        '
        'uiBtnAddMultiplication
        '
        Me.uiBtnAddMultiplication.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddMultiplication.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnAddMultiplication.Location = New System.Drawing.Point(869, 303)
        Me.uiBtnAddMultiplication.Name = "uiBtnAddMultiplication"
        Me.uiBtnAddMultiplication.Size = New System.Drawing.Size(79, 30)
        Me.uiBtnAddMultiplication.TabIndex = 8
        Me.uiBtnAddMultiplication.Text = "Multiple *"
        '
        'uiBtnAddDivide
        '
        Me.uiBtnAddDivide.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddDivide.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnAddDivide.Location = New System.Drawing.Point(791, 303)
        Me.uiBtnAddDivide.Name = "uiBtnAddDivide"
        Me.uiBtnAddDivide.Size = New System.Drawing.Size(72, 30)
        Me.uiBtnAddDivide.TabIndex = 7
        Me.uiBtnAddDivide.Text = "Divide /"
        '
        'uiBtnAddMinus
        '
        Me.uiBtnAddMinus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddMinus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnAddMinus.Location = New System.Drawing.Point(714, 303)
        Me.uiBtnAddMinus.Name = "uiBtnAddMinus"
        Me.uiBtnAddMinus.Size = New System.Drawing.Size(71, 30)
        Me.uiBtnAddMinus.TabIndex = 6
        Me.uiBtnAddMinus.Text = "Minus -"
        '
        'uiBtnAddPlus
        '
        Me.uiBtnAddPlus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddPlus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnAddPlus.Location = New System.Drawing.Point(637, 303)
        Me.uiBtnAddPlus.Name = "uiBtnAddPlus"
        Me.uiBtnAddPlus.Size = New System.Drawing.Size(71, 30)
        Me.uiBtnAddPlus.TabIndex = 5
        Me.uiBtnAddPlus.Text = "Plus +"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.UiButtonLineNumbers)
        Me.GroupBox1.Controls.Add(Me.UiBtnInsertDateDiff)
        Me.GroupBox1.Controls.Add(Me.UiBtnInsertIFElseDate)
        Me.GroupBox1.Controls.Add(Me.UiBtnInsertFieldReplace)
        Me.GroupBox1.Controls.Add(Me.UiBtnInsertIFElseString)
        Me.GroupBox1.Controls.Add(Me.UiBtnInsertParameters)
        Me.GroupBox1.Location = New System.Drawing.Point(620, 353)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(328, 99)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Insert Scripts"
        '
        'UiButtonLineNumbers
        '
        Me.UiButtonLineNumbers.FlatBorderColor = System.Drawing.Color.Black
        Me.UiButtonLineNumbers.Font = New System.Drawing.Font("Verdana", 7.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiButtonLineNumbers.Location = New System.Drawing.Point(229, 61)
        Me.UiButtonLineNumbers.Name = "UiButtonLineNumbers"
        Me.UiButtonLineNumbers.Size = New System.Drawing.Size(82, 32)
        Me.UiButtonLineNumbers.StateStyles.FormatStyle.ForeColor = System.Drawing.Color.Black
        Me.UiButtonLineNumbers.TabIndex = 5
        Me.UiButtonLineNumbers.Text = "Line Numbers"
        '
        'frmMathFunctionEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1004, 651)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.uiBtnSave)
        Me.Controls.Add(Me.UiBtnCancel)
        Me.Controls.Add(Me.pnlScheduleDayWeek)
        Me.MinimizeBox = False
        Me.Name = "frmMathFunctionEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Math Formula"
        CType(Me.spnOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.odsViewNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ViewNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlScheduleDayWeek, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlScheduleDayWeek.ResumeLayout(False)
        Me.pnlScheduleDayWeek.PerformLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents txtName As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents cboContactFields As System.Windows.Forms.ComboBox
    Friend WithEvents cboContactFieldsLogical As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents spnOrder As System.Windows.Forms.NumericUpDown
    Friend WithEvents UibtnAddField As Janus.Windows.EditControls.UIButton
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents uiBtnTest As Janus.Windows.EditControls.UIButton
    Friend WithEvents odsViewNames As System.Data.DataSet
    Friend WithEvents ViewNames As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents pnlScheduleDayWeek As DevExpress.XtraEditors.GroupControl
    Friend WithEvents UiBtnInsertParameters As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnInsertFieldReplace As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnInsertDateDiff As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnInsertIFElseDate As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnInsertIFElseString As Janus.Windows.EditControls.UIButton
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UiButtonLineNumbers As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnAddDivide As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnAddMinus As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnAddPlus As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnAddMultiplication As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents lstTables As System.Windows.Forms.ListBox
    Friend WithEvents chkActiveFormClose As System.Windows.Forms.CheckBox
    Friend WithEvents chkActiveFormOpen As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkActiveFieldChanged As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents SyntaxEditorControl1 As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents chkRunonStartup As System.Windows.Forms.CheckBox
End Class
