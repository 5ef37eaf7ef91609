<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubEntityFieldsGallanex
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
        Me.usrPnlFill = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PanelGallanex4 = New System.Windows.Forms.Panel()
        Me.PanelGallanex1 = New System.Windows.Forms.Panel()
        Me.uiBtnNext = New System.Windows.Forms.Button()
        Me.uiBtnFinish = New System.Windows.Forms.Button()
        Me.uiBtnBack = New System.Windows.Forms.Button()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pnl1FieldName = New System.Windows.Forms.Panel()
        Me.txtAlias = New System.Windows.Forms.TextBox()
        Me.LabelGallanex10 = New System.Windows.Forms.Label()
        Me.LabelGallanex1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDropdownCreate = New System.Windows.Forms.Button()
        Me.btnDropdownEdit = New System.Windows.Forms.Button()
        Me.uichkAllowEditing = New DevExpress.XtraEditors.CheckEdit()
        Me.uicboPickList = New System.Windows.Forms.ComboBox()
        Me.uiChkDropDown = New DevExpress.XtraEditors.CheckEdit()
        Me.uiChkPrimaryField = New DevExpress.XtraEditors.CheckEdit()
        Me.uiChkGenerateHistory = New DevExpress.XtraEditors.CheckEdit()
        Me.uiChkAllowBlank = New DevExpress.XtraEditors.CheckEdit()
        Me.uicboACTDataType = New System.Windows.Forms.ComboBox()
        Me.LabelGallanex3 = New System.Windows.Forms.Label()
        Me.txtFieldName = New System.Windows.Forms.TextBox()
        Me.LabelGallanex4 = New System.Windows.Forms.Label()
        Me.LabelGallanex2 = New System.Windows.Forms.Label()
        Me.pnl4Triggers = New System.Windows.Forms.Panel()
        Me.gbTrigger3 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxGallanex4 = New System.Windows.Forms.ComboBox()
        Me.gbTrigger2 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxGallanex3 = New System.Windows.Forms.ComboBox()
        Me.gbTrigger1 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxGallanex2 = New System.Windows.Forms.ComboBox()
        Me.LabelGallanex11 = New System.Windows.Forms.Label()
        Me.LabelGallanex13 = New System.Windows.Forms.Label()
        Me.pnl3Customize = New System.Windows.Forms.Panel()
        Me.uilblDefautlValueNumeric = New System.Windows.Forms.Label()
        Me.uitxtDefautlValueNumeric = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.cboLogicalDefaultValue = New System.Windows.Forms.ComboBox()
        Me.numRightPrecision = New System.Windows.Forms.NumericUpDown()
        Me.numLeftPrecision = New System.Windows.Forms.NumericUpDown()
        Me.numFieldLength = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.lblFieldLength = New System.Windows.Forms.Label()
        Me.uitxtFieldFormat = New System.Windows.Forms.TextBox()
        Me.LabelGallanex5 = New System.Windows.Forms.Label()
        Me.LabelGallanex7 = New System.Windows.Forms.Label()
        Me.uilblFieldFormat = New System.Windows.Forms.Label()
        Me.lblRightPrecision = New System.Windows.Forms.Label()
        Me.lblLeftPrecision = New System.Windows.Forms.Label()
        Me.uicboDefautlValue = New System.Windows.Forms.ComboBox()
        Me.uilblDefautlValue = New System.Windows.Forms.Label()
        Me.pnl2Behavior = New System.Windows.Forms.Panel()
        Me.uiChkTypeAhead = New DevExpress.XtraEditors.CheckEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiChkShowDescription = New DevExpress.XtraEditors.CheckEdit()
        Me.uiChkMultiSelect = New DevExpress.XtraEditors.CheckEdit()
        Me.uiChkLimitToList = New DevExpress.XtraEditors.CheckEdit()
        Me.PanelGallanex3 = New System.Windows.Forms.Panel()
        Me.pnlCustomTable = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.usrPnlFill.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelGallanex4.SuspendLayout()
        Me.PanelGallanex1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnl1FieldName.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uichkAllowEditing.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkDropDown.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkPrimaryField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkGenerateHistory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkAllowBlank.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl4Triggers.SuspendLayout()
        Me.gbTrigger3.SuspendLayout()
        Me.gbTrigger2.SuspendLayout()
        Me.gbTrigger1.SuspendLayout()
        Me.pnl3Customize.SuspendLayout()
        CType(Me.numRightPrecision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numLeftPrecision, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl2Behavior.SuspendLayout()
        CType(Me.uiChkTypeAhead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkShowDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkMultiSelect.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkLimitToList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelGallanex3.SuspendLayout()
        Me.SuspendLayout()
        '
        'usrPnlFill
        '
        Me.usrPnlFill.BackColor = System.Drawing.Color.White
        Me.usrPnlFill.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlFill.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlFill.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlFill.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlFill.Controls.Add(Me.Panel1)
        Me.usrPnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrPnlFill.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlFill.Location = New System.Drawing.Point(0, 0)
        Me.usrPnlFill.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlFill.Name = "usrPnlFill"
        Me.usrPnlFill.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlFill.PanelHelpURL = "http://www.vendor.example/help.aspx"
        Me.usrPnlFill.PanelHotTrack = False
        Me.usrPnlFill.PanelShowHelp = False
        Me.usrPnlFill.PanelShowTitle = False
        Me.usrPnlFill.PanelShowVideo = False
        Me.usrPnlFill.PanelTitle = "Field properties"
        Me.usrPnlFill.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlFill.Size = New System.Drawing.Size(659, 489)
        Me.usrPnlFill.TabIndex = 179
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.Desktop
        Me.Panel1.Controls.Add(Me.PanelGallanex4)
        Me.Panel1.Controls.Add(Me.PanelGallanex3)
        Me.Panel1.Location = New System.Drawing.Point(0, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(657, 461)
        Me.Panel1.TabIndex = 8
        '
        'PanelGallanex4
        '
        Me.PanelGallanex4.BackColor = System.Drawing.Color.White
        Me.PanelGallanex4.Controls.Add(Me.PanelGallanex1)
        Me.PanelGallanex4.Controls.Add(Me.Panel3)
        Me.PanelGallanex4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGallanex4.Location = New System.Drawing.Point(132, 0)
        Me.PanelGallanex4.Name = "PanelGallanex4"
        Me.PanelGallanex4.Size = New System.Drawing.Size(525, 461)
        Me.PanelGallanex4.TabIndex = 17
        '
        'PanelGallanex1
        '
        Me.PanelGallanex1.BackColor = System.Drawing.SystemColors.Control
        Me.PanelGallanex1.Controls.Add(Me.uiBtnNext)
        Me.PanelGallanex1.Controls.Add(Me.uiBtnFinish)
        Me.PanelGallanex1.Controls.Add(Me.uiBtnBack)
        Me.PanelGallanex1.Controls.Add(Me.uiBtnCancel)
        Me.PanelGallanex1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelGallanex1.Location = New System.Drawing.Point(0, 414)
        Me.PanelGallanex1.Name = "PanelGallanex1"
        Me.PanelGallanex1.Size = New System.Drawing.Size(525, 47)
        Me.PanelGallanex1.TabIndex = 7
        '
        'uiBtnNext
        '
        Me.uiBtnNext.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNext.Location = New System.Drawing.Point(263, 8)
        Me.uiBtnNext.Name = "uiBtnNext"
        Me.uiBtnNext.Size = New System.Drawing.Size(75, 30)
        Me.uiBtnNext.TabIndex = 0
        Me.uiBtnNext.Text = "&Next >"
        Me.uiBtnNext.UseVisualStyleBackColor = False
        '
        'uiBtnFinish
        '
        Me.uiBtnFinish.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnFinish.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnFinish.Location = New System.Drawing.Point(344, 8)
        Me.uiBtnFinish.Name = "uiBtnFinish"
        Me.uiBtnFinish.Size = New System.Drawing.Size(75, 30)
        Me.uiBtnFinish.TabIndex = 1
        Me.uiBtnFinish.Text = "&Finish"
        Me.uiBtnFinish.UseVisualStyleBackColor = False
        '
        'uiBtnBack
        '
        Me.uiBtnBack.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnBack.Enabled = False
        Me.uiBtnBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnBack.Location = New System.Drawing.Point(182, 8)
        Me.uiBtnBack.Name = "uiBtnBack"
        Me.uiBtnBack.Size = New System.Drawing.Size(75, 30)
        Me.uiBtnBack.TabIndex = 2
        Me.uiBtnBack.Text = "< &Back"
        Me.uiBtnBack.UseVisualStyleBackColor = False
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(427, 8)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(75, 30)
        Me.uiBtnCancel.TabIndex = 3
        Me.uiBtnCancel.Text = "&Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.pnl1FieldName)
        Me.Panel3.Controls.Add(Me.pnl4Triggers)
        Me.Panel3.Controls.Add(Me.pnl3Customize)
        Me.Panel3.Controls.Add(Me.pnl2Behavior)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.ForeColor = System.Drawing.Color.Black
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(525, 461)
        Me.Panel3.TabIndex = 1
        '
        'pnl1FieldName
        '
        Me.pnl1FieldName.Controls.Add(Me.txtAlias)
        Me.pnl1FieldName.Controls.Add(Me.LabelGallanex10)
        Me.pnl1FieldName.Controls.Add(Me.LabelGallanex1)
        Me.pnl1FieldName.Controls.Add(Me.GroupBox1)
        Me.pnl1FieldName.Controls.Add(Me.uicboACTDataType)
        Me.pnl1FieldName.Controls.Add(Me.LabelGallanex3)
        Me.pnl1FieldName.Controls.Add(Me.txtFieldName)
        Me.pnl1FieldName.Controls.Add(Me.LabelGallanex4)
        Me.pnl1FieldName.Controls.Add(Me.LabelGallanex2)
        Me.pnl1FieldName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1FieldName.Location = New System.Drawing.Point(0, 0)
        Me.pnl1FieldName.Name = "pnl1FieldName"
        Me.pnl1FieldName.Size = New System.Drawing.Size(525, 461)
        Me.pnl1FieldName.TabIndex = 13
        '
        'txtAlias
        '
        Me.txtAlias.BackColor = System.Drawing.Color.White
        Me.txtAlias.Enabled = False
        Me.txtAlias.ForeColor = System.Drawing.Color.Gray
        Me.txtAlias.Location = New System.Drawing.Point(222, 120)
        Me.txtAlias.Name = "txtAlias"
        Me.txtAlias.Size = New System.Drawing.Size(159, 21)
        Me.txtAlias.TabIndex = 14
        '
        'LabelGallanex10
        '
        Me.LabelGallanex10.AutoSize = True
        Me.LabelGallanex10.Enabled = False
        Me.LabelGallanex10.ForeColor = System.Drawing.Color.Gray
        Me.LabelGallanex10.Location = New System.Drawing.Point(222, 105)
        Me.LabelGallanex10.Name = "LabelGallanex10"
        Me.LabelGallanex10.Size = New System.Drawing.Size(36, 15)
        Me.LabelGallanex10.TabIndex = 13
        Me.LabelGallanex10.Text = "Alias:"
        '
        'LabelGallanex1
        '
        Me.LabelGallanex1.AutoSize = True
        Me.LabelGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelGallanex1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.LabelGallanex1.Location = New System.Drawing.Point(15, 15)
        Me.LabelGallanex1.Name = "LabelGallanex1"
        Me.LabelGallanex1.Size = New System.Drawing.Size(215, 20)
        Me.LabelGallanex1.TabIndex = 0
        Me.LabelGallanex1.Text = "Enter field name and type"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDropdownCreate)
        Me.GroupBox1.Controls.Add(Me.btnDropdownEdit)
        Me.GroupBox1.Controls.Add(Me.uichkAllowEditing)
        Me.GroupBox1.Controls.Add(Me.uicboPickList)
        Me.GroupBox1.Controls.Add(Me.uiChkDropDown)
        Me.GroupBox1.Controls.Add(Me.uiChkPrimaryField)
        Me.GroupBox1.Controls.Add(Me.uiChkGenerateHistory)
        Me.GroupBox1.Controls.Add(Me.uiChkAllowBlank)
        Me.GroupBox1.Location = New System.Drawing.Point(40, 197)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(424, 185)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Customize field behavior"
        '
        'btnDropdownCreate
        '
        Me.btnDropdownCreate.BackColor = System.Drawing.SystemColors.Control
        Me.btnDropdownCreate.Enabled = False
        Me.btnDropdownCreate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDropdownCreate.Location = New System.Drawing.Point(368, 117)
        Me.btnDropdownCreate.Name = "btnDropdownCreate"
        Me.btnDropdownCreate.Size = New System.Drawing.Size(51, 26)
        Me.btnDropdownCreate.TabIndex = 15
        Me.btnDropdownCreate.Text = "Create"
        Me.btnDropdownCreate.UseVisualStyleBackColor = False
        '
        'btnDropdownEdit
        '
        Me.btnDropdownEdit.BackColor = System.Drawing.SystemColors.Control
        Me.btnDropdownEdit.Enabled = False
        Me.btnDropdownEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDropdownEdit.Location = New System.Drawing.Point(315, 117)
        Me.btnDropdownEdit.Name = "btnDropdownEdit"
        Me.btnDropdownEdit.Size = New System.Drawing.Size(51, 26)
        Me.btnDropdownEdit.TabIndex = 4
        Me.btnDropdownEdit.Text = "Edit"
        Me.btnDropdownEdit.UseVisualStyleBackColor = False
        '
        'uichkAllowEditing
        '
        Me.uichkAllowEditing.Location = New System.Drawing.Point(17, 151)
        Me.uichkAllowEditing.Name = "uichkAllowEditing"
        Me.uichkAllowEditing.Properties.Caption = "Allow Editing - Users are able to edit this fields value"
        Me.uichkAllowEditing.Size = New System.Drawing.Size(308, 19)
        Me.uichkAllowEditing.TabIndex = 14
        Me.uichkAllowEditing.Visible = False
        '
        'uicboPickList
        '
        Me.uicboPickList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.uicboPickList.Enabled = False
        Me.uicboPickList.FormattingEnabled = True
        Me.uicboPickList.Location = New System.Drawing.Point(148, 117)
        Me.uicboPickList.Name = "uicboPickList"
        Me.uicboPickList.Size = New System.Drawing.Size(163, 23)
        Me.uicboPickList.TabIndex = 13
        '
        'uiChkDropDown
        '
        Me.uiChkDropDown.Location = New System.Drawing.Point(17, 120)
        Me.uiChkDropDown.Name = "uiChkDropDown"
        Me.uiChkDropDown.Properties.Caption = "Use drop-down list:"
        Me.uiChkDropDown.Size = New System.Drawing.Size(131, 19)
        Me.uiChkDropDown.TabIndex = 3
        '
        'uiChkPrimaryField
        '
        Me.uiChkPrimaryField.Location = New System.Drawing.Point(17, 89)
        Me.uiChkPrimaryField.Name = "uiChkPrimaryField"
        Me.uiChkPrimaryField.Properties.Caption = "Primary Field - Copy this field when duplicating the record"
        Me.uiChkPrimaryField.Size = New System.Drawing.Size(337, 19)
        Me.uiChkPrimaryField.TabIndex = 2
        '
        'uiChkGenerateHistory
        '
        Me.uiChkGenerateHistory.Location = New System.Drawing.Point(17, 58)
        Me.uiChkGenerateHistory.Name = "uiChkGenerateHistory"
        Me.uiChkGenerateHistory.Properties.Caption = "Generate History - Track changes made to this fields's value in history"
        Me.uiChkGenerateHistory.Size = New System.Drawing.Size(401, 19)
        Me.uiChkGenerateHistory.TabIndex = 1
        '
        'uiChkAllowBlank
        '
        Me.uiChkAllowBlank.Location = New System.Drawing.Point(17, 27)
        Me.uiChkAllowBlank.Name = "uiChkAllowBlank"
        Me.uiChkAllowBlank.Properties.Caption = "Allow Blank - This field can accept empty values"
        Me.uiChkAllowBlank.Size = New System.Drawing.Size(284, 19)
        Me.uiChkAllowBlank.TabIndex = 0
        '
        'uicboACTDataType
        '
        Me.uicboACTDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.uicboACTDataType.FormattingEnabled = True
        Me.uicboACTDataType.Location = New System.Drawing.Point(40, 163)
        Me.uicboACTDataType.Name = "uicboACTDataType"
        Me.uicboACTDataType.Size = New System.Drawing.Size(264, 23)
        Me.uicboACTDataType.TabIndex = 11
        '
        'LabelGallanex3
        '
        Me.LabelGallanex3.Location = New System.Drawing.Point(40, 60)
        Me.LabelGallanex3.Name = "LabelGallanex3"
        Me.LabelGallanex3.Size = New System.Drawing.Size(399, 42)
        Me.LabelGallanex3.TabIndex = 1
        Me.LabelGallanex3.Text = "For each field you create or edit, you can select options to describe the field o" & _
            "r specify how the field functions."
        '
        'txtFieldName
        '
        Me.txtFieldName.BackColor = System.Drawing.Color.White
        Me.txtFieldName.Location = New System.Drawing.Point(40, 120)
        Me.txtFieldName.Name = "txtFieldName"
        Me.txtFieldName.Size = New System.Drawing.Size(159, 21)
        Me.txtFieldName.TabIndex = 3
        '
        'LabelGallanex4
        '
        Me.LabelGallanex4.AutoSize = True
        Me.LabelGallanex4.Location = New System.Drawing.Point(40, 146)
        Me.LabelGallanex4.Name = "LabelGallanex4"
        Me.LabelGallanex4.Size = New System.Drawing.Size(89, 15)
        Me.LabelGallanex4.TabIndex = 2
        Me.LabelGallanex4.Text = "Field data type:"
        '
        'LabelGallanex2
        '
        Me.LabelGallanex2.AutoSize = True
        Me.LabelGallanex2.Location = New System.Drawing.Point(40, 103)
        Me.LabelGallanex2.Name = "LabelGallanex2"
        Me.LabelGallanex2.Size = New System.Drawing.Size(72, 15)
        Me.LabelGallanex2.TabIndex = 1
        Me.LabelGallanex2.Text = "Field name:"
        '
        'pnl4Triggers
        '
        Me.pnl4Triggers.BackColor = System.Drawing.Color.White
        Me.pnl4Triggers.Controls.Add(Me.gbTrigger3)
        Me.pnl4Triggers.Controls.Add(Me.gbTrigger2)
        Me.pnl4Triggers.Controls.Add(Me.gbTrigger1)
        Me.pnl4Triggers.Controls.Add(Me.LabelGallanex11)
        Me.pnl4Triggers.Controls.Add(Me.LabelGallanex13)
        Me.pnl4Triggers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl4Triggers.Location = New System.Drawing.Point(0, 0)
        Me.pnl4Triggers.Name = "pnl4Triggers"
        Me.pnl4Triggers.Size = New System.Drawing.Size(525, 461)
        Me.pnl4Triggers.TabIndex = 15
        '
        'gbTrigger3
        '
        Me.gbTrigger3.Controls.Add(Me.ComboBoxGallanex4)
        Me.gbTrigger3.Location = New System.Drawing.Point(57, 244)
        Me.gbTrigger3.Name = "gbTrigger3"
        Me.gbTrigger3.Size = New System.Drawing.Size(263, 53)
        Me.gbTrigger3.TabIndex = 16
        Me.gbTrigger3.TabStop = False
        Me.gbTrigger3.Text = "When leaving a field, launch"
        '
        'ComboBoxGallanex4
        '
        Me.ComboBoxGallanex4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGallanex4.Enabled = False
        Me.ComboBoxGallanex4.FormattingEnabled = True
        Me.ComboBoxGallanex4.Location = New System.Drawing.Point(11, 20)
        Me.ComboBoxGallanex4.Name = "ComboBoxGallanex4"
        Me.ComboBoxGallanex4.Size = New System.Drawing.Size(236, 23)
        Me.ComboBoxGallanex4.TabIndex = 13
        '
        'gbTrigger2
        '
        Me.gbTrigger2.Controls.Add(Me.ComboBoxGallanex3)
        Me.gbTrigger2.Location = New System.Drawing.Point(57, 179)
        Me.gbTrigger2.Name = "gbTrigger2"
        Me.gbTrigger2.Size = New System.Drawing.Size(263, 53)
        Me.gbTrigger2.TabIndex = 16
        Me.gbTrigger2.TabStop = False
        Me.gbTrigger2.Text = "When entering a field, launch"
        '
        'ComboBoxGallanex3
        '
        Me.ComboBoxGallanex3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGallanex3.Enabled = False
        Me.ComboBoxGallanex3.FormattingEnabled = True
        Me.ComboBoxGallanex3.Location = New System.Drawing.Point(11, 20)
        Me.ComboBoxGallanex3.Name = "ComboBoxGallanex3"
        Me.ComboBoxGallanex3.Size = New System.Drawing.Size(236, 23)
        Me.ComboBoxGallanex3.TabIndex = 13
        '
        'gbTrigger1
        '
        Me.gbTrigger1.Controls.Add(Me.ComboBoxGallanex2)
        Me.gbTrigger1.Location = New System.Drawing.Point(57, 115)
        Me.gbTrigger1.Name = "gbTrigger1"
        Me.gbTrigger1.Size = New System.Drawing.Size(263, 53)
        Me.gbTrigger1.TabIndex = 15
        Me.gbTrigger1.TabStop = False
        Me.gbTrigger1.Text = "When changing a field, launch"
        '
        'ComboBoxGallanex2
        '
        Me.ComboBoxGallanex2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxGallanex2.Enabled = False
        Me.ComboBoxGallanex2.FormattingEnabled = True
        Me.ComboBoxGallanex2.Location = New System.Drawing.Point(11, 20)
        Me.ComboBoxGallanex2.Name = "ComboBoxGallanex2"
        Me.ComboBoxGallanex2.Size = New System.Drawing.Size(236, 23)
        Me.ComboBoxGallanex2.TabIndex = 13
        '
        'LabelGallanex11
        '
        Me.LabelGallanex11.AutoSize = True
        Me.LabelGallanex11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelGallanex11.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.LabelGallanex11.Location = New System.Drawing.Point(15, 15)
        Me.LabelGallanex11.Name = "LabelGallanex11"
        Me.LabelGallanex11.Size = New System.Drawing.Size(142, 20)
        Me.LabelGallanex11.TabIndex = 4
        Me.LabelGallanex11.Text = "Set field triggers"
        '
        'LabelGallanex13
        '
        Me.LabelGallanex13.Location = New System.Drawing.Point(40, 60)
        Me.LabelGallanex13.Name = "LabelGallanex13"
        Me.LabelGallanex13.Size = New System.Drawing.Size(437, 43)
        Me.LabelGallanex13.TabIndex = 5
        Me.LabelGallanex13.Text = "Set a trigger on the field to automaticall schedule an activity series, launch a p" & _
            "rogram, or launch a web site when entering, exiting, or changing information in t" & _
            "he field."
        '
        'pnl3Customize
        '
        Me.pnl3Customize.Controls.Add(Me.uilblDefautlValueNumeric)
        Me.pnl3Customize.Controls.Add(Me.uitxtDefautlValueNumeric)
        Me.pnl3Customize.Controls.Add(Me.cboLogicalDefaultValue)
        Me.pnl3Customize.Controls.Add(Me.numRightPrecision)
        Me.pnl3Customize.Controls.Add(Me.numLeftPrecision)
        Me.pnl3Customize.Controls.Add(Me.numFieldLength)
        Me.pnl3Customize.Controls.Add(Me.lblFieldLength)
        Me.pnl3Customize.Controls.Add(Me.uitxtFieldFormat)
        Me.pnl3Customize.Controls.Add(Me.LabelGallanex5)
        Me.pnl3Customize.Controls.Add(Me.LabelGallanex7)
        Me.pnl3Customize.Controls.Add(Me.uilblFieldFormat)
        Me.pnl3Customize.Controls.Add(Me.lblRightPrecision)
        Me.pnl3Customize.Controls.Add(Me.lblLeftPrecision)
        Me.pnl3Customize.Controls.Add(Me.uicboDefautlValue)
        Me.pnl3Customize.Controls.Add(Me.uilblDefautlValue)
        Me.pnl3Customize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl3Customize.Location = New System.Drawing.Point(0, 0)
        Me.pnl3Customize.Name = "pnl3Customize"
        Me.pnl3Customize.Size = New System.Drawing.Size(525, 461)
        Me.pnl3Customize.TabIndex = 14
        '
        'uilblDefautlValueNumeric
        '
        Me.uilblDefautlValueNumeric.AutoSize = True
        Me.uilblDefautlValueNumeric.Location = New System.Drawing.Point(43, 193)
        Me.uilblDefautlValueNumeric.Name = "uilblDefautlValueNumeric"
        Me.uilblDefautlValueNumeric.Size = New System.Drawing.Size(136, 15)
        Me.uilblDefautlValueNumeric.TabIndex = 17
        Me.uilblDefautlValueNumeric.Text = "Default value (optional):"
        '
        'uitxtDefautlValueNumeric
        '
        Me.uitxtDefautlValueNumeric.BackColor = System.Drawing.Color.White
        Me.uitxtDefautlValueNumeric.DecimalDigits = 0
        Me.uitxtDefautlValueNumeric.Location = New System.Drawing.Point(44, 212)
        Me.uitxtDefautlValueNumeric.Name = "uitxtDefautlValueNumeric"
        Me.uitxtDefautlValueNumeric.Size = New System.Drawing.Size(126, 21)
        Me.uitxtDefautlValueNumeric.TabIndex = 16
        Me.uitxtDefautlValueNumeric.Text = "0"
        Me.uitxtDefautlValueNumeric.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboLogicalDefaultValue
        '
        Me.cboLogicalDefaultValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLogicalDefaultValue.FormattingEnabled = True
        Me.cboLogicalDefaultValue.Items.AddRange(New Object() {"True", "False"})
        Me.cboLogicalDefaultValue.Location = New System.Drawing.Point(40, 119)
        Me.cboLogicalDefaultValue.Name = "cboLogicalDefaultValue"
        Me.cboLogicalDefaultValue.Size = New System.Drawing.Size(110, 23)
        Me.cboLogicalDefaultValue.TabIndex = 15
        Me.cboLogicalDefaultValue.Visible = False
        '
        'numRightPrecision
        '
        Me.numRightPrecision.Location = New System.Drawing.Point(44, 299)
        Me.numRightPrecision.Name = "numRightPrecision"
        Me.numRightPrecision.Size = New System.Drawing.Size(49, 21)
        Me.numRightPrecision.TabIndex = 13
        Me.numRightPrecision.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'numLeftPrecision
        '
        Me.numLeftPrecision.Location = New System.Drawing.Point(43, 256)
        Me.numLeftPrecision.Name = "numLeftPrecision"
        Me.numLeftPrecision.Size = New System.Drawing.Size(49, 21)
        Me.numLeftPrecision.TabIndex = 12
        Me.numLeftPrecision.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'numFieldLength
        '
        Me.numFieldLength.DecimalDigits = 0
        Me.numFieldLength.Location = New System.Drawing.Point(44, 212)
        Me.numFieldLength.Name = "numFieldLength"
        Me.numFieldLength.Size = New System.Drawing.Size(126, 21)
        Me.numFieldLength.TabIndex = 11
        Me.numFieldLength.Text = "0"
        Me.numFieldLength.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numFieldLength.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblFieldLength
        '
        Me.lblFieldLength.AutoSize = True
        Me.lblFieldLength.Location = New System.Drawing.Point(42, 193)
        Me.lblFieldLength.Name = "lblFieldLength"
        Me.lblFieldLength.Size = New System.Drawing.Size(74, 15)
        Me.lblFieldLength.TabIndex = 10
        Me.lblFieldLength.Text = "Field length:"
        '
        'uitxtFieldFormat
        '
        Me.uitxtFieldFormat.BackColor = System.Drawing.Color.White
        Me.uitxtFieldFormat.Location = New System.Drawing.Point(40, 163)
        Me.uitxtFieldFormat.Name = "uitxtFieldFormat"
        Me.uitxtFieldFormat.Size = New System.Drawing.Size(355, 21)
        Me.uitxtFieldFormat.TabIndex = 9
        '
        'LabelGallanex5
        '
        Me.LabelGallanex5.AutoSize = True
        Me.LabelGallanex5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelGallanex5.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.LabelGallanex5.Location = New System.Drawing.Point(15, 15)
        Me.LabelGallanex5.Name = "LabelGallanex5"
        Me.LabelGallanex5.Size = New System.Drawing.Size(205, 20)
        Me.LabelGallanex5.TabIndex = 4
        Me.LabelGallanex5.Text = "Customize field behavior"
        '
        'LabelGallanex7
        '
        Me.LabelGallanex7.Location = New System.Drawing.Point(40, 60)
        Me.LabelGallanex7.Name = "LabelGallanex7"
        Me.LabelGallanex7.Size = New System.Drawing.Size(399, 24)
        Me.LabelGallanex7.TabIndex = 5
        Me.LabelGallanex7.Text = "Specify formats or rules for entering data in this field."
        '
        'uilblFieldFormat
        '
        Me.uilblFieldFormat.AutoSize = True
        Me.uilblFieldFormat.Location = New System.Drawing.Point(40, 148)
        Me.uilblFieldFormat.Name = "uilblFieldFormat"
        Me.uilblFieldFormat.Size = New System.Drawing.Size(130, 15)
        Me.uilblFieldFormat.TabIndex = 7
        Me.uilblFieldFormat.Text = "Field format (optional):"
        '
        'lblRightPrecision
        '
        Me.lblRightPrecision.AutoSize = True
        Me.lblRightPrecision.Location = New System.Drawing.Point(42, 281)
        Me.lblRightPrecision.Name = "lblRightPrecision"
        Me.lblRightPrecision.Size = New System.Drawing.Size(71, 15)
        Me.lblRightPrecision.TabIndex = 14
        Me.lblRightPrecision.Text = "To the right:"
        '
        'lblLeftPrecision
        '
        Me.lblLeftPrecision.AutoSize = True
        Me.lblLeftPrecision.Location = New System.Drawing.Point(42, 239)
        Me.lblLeftPrecision.Name = "lblLeftPrecision"
        Me.lblLeftPrecision.Size = New System.Drawing.Size(338, 15)
        Me.lblLeftPrecision.TabIndex = 14
        Me.lblLeftPrecision.Text = "Number of decimal places to the left of the decimal separator"
        '
        'uicboDefautlValue
        '
        Me.uicboDefautlValue.FormattingEnabled = True
        Me.uicboDefautlValue.Location = New System.Drawing.Point(40, 120)
        Me.uicboDefautlValue.Name = "uicboDefautlValue"
        Me.uicboDefautlValue.Size = New System.Drawing.Size(355, 23)
        Me.uicboDefautlValue.TabIndex = 18
        '
        'uilblDefautlValue
        '
        Me.uilblDefautlValue.AutoSize = True
        Me.uilblDefautlValue.Location = New System.Drawing.Point(41, 105)
        Me.uilblDefautlValue.Name = "uilblDefautlValue"
        Me.uilblDefautlValue.Size = New System.Drawing.Size(136, 15)
        Me.uilblDefautlValue.TabIndex = 6
        Me.uilblDefautlValue.Text = "Default value (optional):"
        '
        'pnl2Behavior
        '
        Me.pnl2Behavior.Controls.Add(Me.uiChkTypeAhead)
        Me.pnl2Behavior.Controls.Add(Me.Label2)
        Me.pnl2Behavior.Controls.Add(Me.uiChkShowDescription)
        Me.pnl2Behavior.Controls.Add(Me.uiChkMultiSelect)
        Me.pnl2Behavior.Controls.Add(Me.uiChkLimitToList)
        Me.pnl2Behavior.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl2Behavior.Location = New System.Drawing.Point(0, 0)
        Me.pnl2Behavior.Name = "pnl2Behavior"
        Me.pnl2Behavior.Size = New System.Drawing.Size(525, 461)
        Me.pnl2Behavior.TabIndex = 16
        '
        'uiChkTypeAhead
        '
        Me.uiChkTypeAhead.Location = New System.Drawing.Point(40, 152)
        Me.uiChkTypeAhead.Name = "uiChkTypeAhead"
        Me.uiChkTypeAhead.Properties.Caption = "Enabled Type-ahead - As users types, list values are displayed."
        Me.uiChkTypeAhead.Size = New System.Drawing.Size(365, 19)
        Me.uiChkTypeAhead.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label2.Location = New System.Drawing.Point(15, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(268, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Customize field and list behavior"
        '
        'uiChkShowDescription
        '
        Me.uiChkShowDescription.Location = New System.Drawing.Point(40, 122)
        Me.uiChkShowDescription.Name = "uiChkShowDescription"
        Me.uiChkShowDescription.Properties.Caption = "Show Descriptions - Displays description text along with the list values."
        Me.uiChkShowDescription.Size = New System.Drawing.Size(407, 19)
        Me.uiChkShowDescription.TabIndex = 2
        '
        'uiChkMultiSelect
        '
        Me.uiChkMultiSelect.Location = New System.Drawing.Point(40, 91)
        Me.uiChkMultiSelect.Name = "uiChkMultiSelect"
        Me.uiChkMultiSelect.Properties.Caption = "Allow Multi-Select - The users can select multiple values from the list."
        Me.uiChkMultiSelect.Size = New System.Drawing.Size(399, 19)
        Me.uiChkMultiSelect.TabIndex = 1
        '
        'uiChkLimitToList
        '
        Me.uiChkLimitToList.Location = New System.Drawing.Point(40, 60)
        Me.uiChkLimitToList.Name = "uiChkLimitToList"
        Me.uiChkLimitToList.Properties.Caption = "Limit to List - Allows users to select from the drop-down list only."
        Me.uiChkLimitToList.Size = New System.Drawing.Size(370, 19)
        Me.uiChkLimitToList.TabIndex = 0
        '
        'PanelGallanex3
        '
        Me.PanelGallanex3.Controls.Add(Me.pnlCustomTable)
        Me.PanelGallanex3.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelGallanex3.Location = New System.Drawing.Point(0, 0)
        Me.PanelGallanex3.Name = "PanelGallanex3"
        Me.PanelGallanex3.Size = New System.Drawing.Size(132, 461)
        Me.PanelGallanex3.TabIndex = 16
        '
        'pnlCustomTable
        '
        Me.pnlCustomTable.BackColor = System.Drawing.Color.Transparent
        Me.pnlCustomTable.CanvasColor = System.Drawing.SystemColors.Control
        Me.pnlCustomTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCustomTable.Location = New System.Drawing.Point(0, 0)
        Me.pnlCustomTable.Name = "pnlCustomTable"
        Me.pnlCustomTable.Size = New System.Drawing.Size(132, 461)
        '
        '
        '
        Me.pnlCustomTable.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.pnlCustomTable.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(116, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(194, Byte), Integer))
        Me.pnlCustomTable.Style.BackColorGradientAngle = 90
        Me.pnlCustomTable.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderBottomWidth = 1
        Me.pnlCustomTable.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderLeftWidth = 1
        Me.pnlCustomTable.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderRightWidth = 1
        Me.pnlCustomTable.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlCustomTable.Style.BorderTopWidth = 1
        Me.pnlCustomTable.Style.CornerDiameter = 4
        Me.pnlCustomTable.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.pnlCustomTable.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.pnlCustomTable.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.pnlCustomTable.TabIndex = 152
        '
        'frmSubEntityFieldsGallanex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(659, 489)
        Me.Controls.Add(Me.usrPnlFill)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSubEntityFieldsGallanex"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Define Fields"
        Me.usrPnlFill.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PanelGallanex4.ResumeLayout(False)
        Me.PanelGallanex1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.pnl1FieldName.ResumeLayout(False)
        Me.pnl1FieldName.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.uichkAllowEditing.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkDropDown.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkPrimaryField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkGenerateHistory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkAllowBlank.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl4Triggers.ResumeLayout(False)
        Me.pnl4Triggers.PerformLayout()
        Me.gbTrigger3.ResumeLayout(False)
        Me.gbTrigger2.ResumeLayout(False)
        Me.gbTrigger1.ResumeLayout(False)
        Me.pnl3Customize.ResumeLayout(False)
        Me.pnl3Customize.PerformLayout()
        CType(Me.numRightPrecision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numLeftPrecision, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl2Behavior.ResumeLayout(False)
        Me.pnl2Behavior.PerformLayout()
        CType(Me.uiChkTypeAhead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkShowDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkMultiSelect.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkLimitToList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelGallanex3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnNext As System.Windows.Forms.Button
    Friend WithEvents uiBtnFinish As System.Windows.Forms.Button
    Friend WithEvents uiBtnBack As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents PanelGallanex1 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LabelGallanex1 As System.Windows.Forms.Label
    Friend WithEvents LabelGallanex2 As System.Windows.Forms.Label
    Friend WithEvents txtFieldName As System.Windows.Forms.TextBox
    Friend WithEvents LabelGallanex4 As System.Windows.Forms.Label
    Friend WithEvents LabelGallanex3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uichkAllowEditing As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uicboPickList As System.Windows.Forms.ComboBox
    Friend WithEvents uiChkDropDown As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiChkPrimaryField As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiChkGenerateHistory As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiChkAllowBlank As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uicboACTDataType As System.Windows.Forms.ComboBox
    Friend WithEvents pnl1FieldName As System.Windows.Forms.Panel
    Friend WithEvents pnl3Customize As System.Windows.Forms.Panel
    Friend WithEvents numFieldLength As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents lblFieldLength As System.Windows.Forms.Label
    Friend WithEvents uitxtFieldFormat As System.Windows.Forms.TextBox
    Friend WithEvents LabelGallanex5 As System.Windows.Forms.Label
    Friend WithEvents uilblDefautlValue As System.Windows.Forms.Label
    Friend WithEvents LabelGallanex7 As System.Windows.Forms.Label
    Friend WithEvents uilblFieldFormat As System.Windows.Forms.Label
    Friend WithEvents pnl4Triggers As System.Windows.Forms.Panel
    Friend WithEvents LabelGallanex11 As System.Windows.Forms.Label
    Friend WithEvents LabelGallanex13 As System.Windows.Forms.Label
    Friend WithEvents txtAlias As System.Windows.Forms.TextBox
    Friend WithEvents LabelGallanex10 As System.Windows.Forms.Label
    Friend WithEvents PanelGallanex4 As System.Windows.Forms.Panel
    Friend WithEvents PanelGallanex3 As System.Windows.Forms.Panel
    Friend WithEvents gbTrigger3 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxGallanex4 As System.Windows.Forms.ComboBox
    Friend WithEvents gbTrigger2 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxGallanex3 As System.Windows.Forms.ComboBox
    Friend WithEvents gbTrigger1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxGallanex2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblLeftPrecision As System.Windows.Forms.Label
    Friend WithEvents lblRightPrecision As System.Windows.Forms.Label
    Friend WithEvents numRightPrecision As System.Windows.Forms.NumericUpDown
    Friend WithEvents numLeftPrecision As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboLogicalDefaultValue As System.Windows.Forms.ComboBox
    Friend WithEvents uilblDefautlValueNumeric As System.Windows.Forms.Label
    Friend WithEvents uitxtDefautlValueNumeric As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents pnl2Behavior As System.Windows.Forms.Panel
    Friend WithEvents uiChkTypeAhead As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uiChkShowDescription As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiChkMultiSelect As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiChkLimitToList As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uicboDefautlValue As System.Windows.Forms.ComboBox
    Friend WithEvents pnlCustomTable As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents usrPnlFill As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents btnDropdownEdit As System.Windows.Forms.Button
    Friend WithEvents btnDropdownCreate As System.Windows.Forms.Button
End Class
