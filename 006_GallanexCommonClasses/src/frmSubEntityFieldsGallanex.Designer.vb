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
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnBack = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnFinish = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnNext = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pnl1FieldName = New System.Windows.Forms.Panel()
        Me.Panel54 = New System.Windows.Forms.Panel()
        Me.Panel55 = New System.Windows.Forms.Panel()
        Me.LabelControl41 = New DevExpress.XtraEditors.LabelControl()
        Me.txtAlias = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.LabelGallanex10 = New System.Windows.Forms.Label()
        Me.uicboACTDataType = New Janus.Windows.EditControls.UIComboBox()
        Me.txtFieldName = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.LabelGallanex4 = New System.Windows.Forms.Label()
        Me.LabelGallanex2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDropdownCreate = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.btnDropdownEdit = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uichkAllowEditing = New DevExpress.XtraEditors.CheckEdit()
        Me.uicboPickList = New Janus.Windows.EditControls.UIComboBox()
        Me.uiChkDropDown = New DevExpress.XtraEditors.CheckEdit()
        Me.uiChkPrimaryField = New DevExpress.XtraEditors.CheckEdit()
        Me.uiChkGenerateHistory = New DevExpress.XtraEditors.CheckEdit()
        Me.uiChkAllowBlank = New DevExpress.XtraEditors.CheckEdit()
        Me.pnl4Triggers = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.gbTrigger3 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxGallanex4 = New Janus.Windows.EditControls.UIComboBox()
        Me.gbTrigger2 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxGallanex3 = New Janus.Windows.EditControls.UIComboBox()
        Me.gbTrigger1 = New System.Windows.Forms.GroupBox()
        Me.ComboBoxGallanex2 = New Janus.Windows.EditControls.UIComboBox()
        Me.LabelGallanex13 = New System.Windows.Forms.Label()
        Me.pnl3Customize = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.uilblDefautlValueNumeric = New System.Windows.Forms.Label()
        Me.uitxtDefautlValueNumeric = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.cboLogicalDefaultValue = New Janus.Windows.EditControls.UIComboBox()
        Me.numRightPrecision = New System.Windows.Forms.NumericUpDown()
        Me.numLeftPrecision = New System.Windows.Forms.NumericUpDown()
        Me.numFieldLength = New Janus.Windows.GridEX.EditControls.NumericEditBox()
        Me.lblFieldLength = New System.Windows.Forms.Label()
        Me.uitxtFieldFormat = New Gallanex.Common.Classes.CustomControls.BaseControlUICharacter()
        Me.LabelGallanex7 = New System.Windows.Forms.Label()
        Me.uilblFieldFormat = New System.Windows.Forms.Label()
        Me.lblRightPrecision = New System.Windows.Forms.Label()
        Me.lblLeftPrecision = New System.Windows.Forms.Label()
        Me.uicboDefautlValue = New Janus.Windows.EditControls.UIComboBox()
        Me.uilblDefautlValue = New System.Windows.Forms.Label()
        Me.pnl2Behavior = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.uiChkTypeAhead = New DevExpress.XtraEditors.CheckEdit()
        Me.uiChkShowDescription = New DevExpress.XtraEditors.CheckEdit()
        Me.uiChkMultiSelect = New DevExpress.XtraEditors.CheckEdit()
        Me.uiChkLimitToList = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlBottonMaster.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnl1FieldName.SuspendLayout()
        Me.Panel54.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uichkAllowEditing.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkDropDown.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkPrimaryField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkGenerateHistory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkAllowBlank.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl4Triggers.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.gbTrigger3.SuspendLayout()
        Me.gbTrigger2.SuspendLayout()
        Me.gbTrigger1.SuspendLayout()
        Me.pnl3Customize.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.numRightPrecision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numLeftPrecision, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl2Behavior.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.uiChkTypeAhead.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkShowDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkMultiSelect.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiChkLimitToList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnNext)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnBack)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnFinish)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 369)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(414, 60)
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(313, 14)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(89, 32)
        Me.uiBtnCancel.TabIndex = 3
        Me.uiBtnCancel.Text = "&Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = False
        '
        'uiBtnBack
        '
        Me.uiBtnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnBack.Enabled = False
        Me.uiBtnBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnBack.Location = New System.Drawing.Point(16, 14)
        Me.uiBtnBack.Name = "uiBtnBack"
        Me.uiBtnBack.Size = New System.Drawing.Size(89, 32)
        Me.uiBtnBack.TabIndex = 2
        Me.uiBtnBack.Text = "< &Back"
        Me.uiBtnBack.UseVisualStyleBackColor = False
        '
        'uiBtnFinish
        '
        Me.uiBtnFinish.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnFinish.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnFinish.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnFinish.Location = New System.Drawing.Point(218, 14)
        Me.uiBtnFinish.Name = "uiBtnFinish"
        Me.uiBtnFinish.Size = New System.Drawing.Size(89, 32)
        Me.uiBtnFinish.TabIndex = 1
        Me.uiBtnFinish.Text = "&Finish"
        Me.uiBtnFinish.UseVisualStyleBackColor = False
        '
        'uiBtnNext
        '
        Me.uiBtnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNext.Location = New System.Drawing.Point(111, 14)
        Me.uiBtnNext.Name = "uiBtnNext"
        Me.uiBtnNext.Size = New System.Drawing.Size(89, 32)
        Me.uiBtnNext.TabIndex = 0
        Me.uiBtnNext.Text = "&Next >"
        Me.uiBtnNext.UseVisualStyleBackColor = False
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
        Me.Panel3.Size = New System.Drawing.Size(414, 369)
        Me.Panel3.TabIndex = 1
        '
        'pnl1FieldName
        '
        Me.pnl1FieldName.Controls.Add(Me.Panel54)
        Me.pnl1FieldName.Controls.Add(Me.txtAlias)
        Me.pnl1FieldName.Controls.Add(Me.LabelGallanex10)
        Me.pnl1FieldName.Controls.Add(Me.uicboACTDataType)
        Me.pnl1FieldName.Controls.Add(Me.txtFieldName)
        Me.pnl1FieldName.Controls.Add(Me.LabelGallanex4)
        Me.pnl1FieldName.Controls.Add(Me.LabelGallanex2)
        Me.pnl1FieldName.Controls.Add(Me.GroupBox1)
        Me.pnl1FieldName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1FieldName.Location = New System.Drawing.Point(0, 0)
        Me.pnl1FieldName.Name = "pnl1FieldName"
        Me.pnl1FieldName.Size = New System.Drawing.Size(414, 369)
        Me.pnl1FieldName.TabIndex = 0
        '
        'Panel54
        '
        Me.Panel54.Controls.Add(Me.Panel55)
        Me.Panel54.Controls.Add(Me.LabelControl41)
        Me.Panel54.Location = New System.Drawing.Point(20, 15)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(374, 27)
        Me.Panel54.TabIndex = 244
        '
        'Panel55
        '
        Me.Panel55.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel55.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel55.Location = New System.Drawing.Point(0, 25)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(374, 2)
        Me.Panel55.TabIndex = 238
        '
        'LabelControl41
        '
        Me.LabelControl41.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl41.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl41.Appearance.Options.UseBackColor = True
        Me.LabelControl41.Appearance.Options.UseFont = True
        Me.LabelControl41.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl41.Name = "LabelControl41"
        Me.LabelControl41.Size = New System.Drawing.Size(167, 16)
        Me.LabelControl41.TabIndex = 236
        Me.LabelControl41.Text = "Enter field name and type"
        '
        'txtAlias
        '
        Me.txtAlias.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAlias.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAlias.BackGroundColor = System.Drawing.Color.WhiteSmoke
        Me.txtAlias.BorderColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtAlias.BorderSize = 1
        Me.txtAlias.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAlias.CornerDiameter = 4
        Me.txtAlias.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtAlias.DateValue = New Date(CType(0, Long))
        Me.txtAlias.Enabled = False
        Me.txtAlias.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtAlias.FontColor = System.Drawing.Color.Black
        Me.txtAlias.Fonts = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtAlias.hasPickList = False
        Me.txtAlias.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtAlias.isReadOnly = False
        Me.txtAlias.LabelText = Nothing
        Me.txtAlias.LabelWidth = 90
        Me.txtAlias.LayoutFieldText = ""
        Me.txtAlias.LayoutLabelText = ""
        Me.txtAlias.Location = New System.Drawing.Point(271, 73)
        Me.txtAlias.MultiLine = False
        Me.txtAlias.Name = "txtAlias"
        Me.txtAlias.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtAlias.ShowLabel = False
        Me.txtAlias.Size = New System.Drawing.Size(119, 25)
        Me.txtAlias.SoftenUnFocus = True
        Me.txtAlias.TabIndex = 14
        Me.txtAlias.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAlias.Value = ""
        '
        'LabelGallanex10
        '
        Me.LabelGallanex10.AutoSize = True
        Me.LabelGallanex10.Enabled = False
        Me.LabelGallanex10.ForeColor = System.Drawing.Color.Gray
        Me.LabelGallanex10.Location = New System.Drawing.Point(271, 58)
        Me.LabelGallanex10.Name = "LabelGallanex10"
        Me.LabelGallanex10.Size = New System.Drawing.Size(33, 13)
        Me.LabelGallanex10.TabIndex = 13
        Me.LabelGallanex10.Text = "Alias:"
        '
        'uicboACTDataType
        '
        Me.uicboACTDataType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.uicboACTDataType.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uicboACTDataType.Location = New System.Drawing.Point(86, 116)
        Me.uicboACTDataType.Name = "uicboACTDataType"
        Me.uicboACTDataType.Size = New System.Drawing.Size(170, 23)
        Me.uicboACTDataType.TabIndex = 1
        '
        'txtFieldName
        '
        Me.txtFieldName.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFieldName.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFieldName.BackGroundColor = System.Drawing.Color.White
        Me.txtFieldName.BorderColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtFieldName.BorderSize = 1
        Me.txtFieldName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFieldName.CornerDiameter = 4
        Me.txtFieldName.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtFieldName.DateValue = New Date(CType(0, Long))
        Me.txtFieldName.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtFieldName.FontColor = System.Drawing.Color.Black
        Me.txtFieldName.Fonts = New System.Drawing.Font("Tahoma", 9.75!)
        Me.txtFieldName.hasPickList = False
        Me.txtFieldName.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtFieldName.isReadOnly = False
        Me.txtFieldName.LabelText = Nothing
        Me.txtFieldName.LabelWidth = 90
        Me.txtFieldName.LayoutFieldText = ""
        Me.txtFieldName.LayoutLabelText = ""
        Me.txtFieldName.Location = New System.Drawing.Point(86, 72)
        Me.txtFieldName.MultiLine = False
        Me.txtFieldName.Name = "txtFieldName"
        Me.txtFieldName.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.txtFieldName.ShowLabel = False
        Me.txtFieldName.Size = New System.Drawing.Size(170, 25)
        Me.txtFieldName.SoftenUnFocus = True
        Me.txtFieldName.TabIndex = 0
        Me.txtFieldName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFieldName.Value = ""
        '
        'LabelGallanex4
        '
        Me.LabelGallanex4.AutoSize = True
        Me.LabelGallanex4.Location = New System.Drawing.Point(20, 123)
        Me.LabelGallanex4.Name = "LabelGallanex4"
        Me.LabelGallanex4.Size = New System.Drawing.Size(35, 13)
        Me.LabelGallanex4.TabIndex = 2
        Me.LabelGallanex4.Text = "Type:"
        '
        'LabelGallanex2
        '
        Me.LabelGallanex2.AutoSize = True
        Me.LabelGallanex2.Location = New System.Drawing.Point(17, 77)
        Me.LabelGallanex2.Name = "LabelGallanex2"
        Me.LabelGallanex2.Size = New System.Drawing.Size(38, 13)
        Me.LabelGallanex2.TabIndex = 1
        Me.LabelGallanex2.Text = "Name:"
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
        Me.GroupBox1.Location = New System.Drawing.Point(20, 166)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(377, 185)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Customize field behavior"
        '
        'btnDropdownCreate
        '
        Me.btnDropdownCreate.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.btnDropdownCreate.Enabled = False
        Me.btnDropdownCreate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDropdownCreate.Location = New System.Drawing.Point(313, 117)
        Me.btnDropdownCreate.Name = "btnDropdownCreate"
        Me.btnDropdownCreate.Size = New System.Drawing.Size(48, 26)
        Me.btnDropdownCreate.TabIndex = 15
        Me.btnDropdownCreate.Text = "Create"
        Me.btnDropdownCreate.UseVisualStyleBackColor = False
        '
        'btnDropdownEdit
        '
        Me.btnDropdownEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.btnDropdownEdit.Enabled = False
        Me.btnDropdownEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDropdownEdit.Location = New System.Drawing.Point(263, 117)
        Me.btnDropdownEdit.Name = "btnDropdownEdit"
        Me.btnDropdownEdit.Size = New System.Drawing.Size(48, 26)
        Me.btnDropdownEdit.TabIndex = 4
        Me.btnDropdownEdit.Text = "Edit"
        Me.btnDropdownEdit.UseVisualStyleBackColor = False
        '
        'uichkAllowEditing
        '
        Me.uichkAllowEditing.Location = New System.Drawing.Point(17, 151)
        Me.uichkAllowEditing.Name = "uichkAllowEditing"
        Me.uichkAllowEditing.Properties.Caption = "Allow Editing - Users are able to edit this fields value"
        Me.uichkAllowEditing.Size = New System.Drawing.Size(308, 20)
        Me.uichkAllowEditing.TabIndex = 6
        Me.uichkAllowEditing.Visible = False
        '
        'uicboPickList
        '
        Me.uicboPickList.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.uicboPickList.Enabled = False
        Me.uicboPickList.Location = New System.Drawing.Point(127, 120)
        Me.uicboPickList.Name = "uicboPickList"
        Me.uicboPickList.Size = New System.Drawing.Size(130, 21)
        Me.uicboPickList.TabIndex = 3
        '
        'uiChkDropDown
        '
        Me.uiChkDropDown.Location = New System.Drawing.Point(17, 120)
        Me.uiChkDropDown.Name = "uiChkDropDown"
        Me.uiChkDropDown.Properties.Caption = "Use drop-down:"
        Me.uiChkDropDown.Size = New System.Drawing.Size(100, 20)
        Me.uiChkDropDown.TabIndex = 5
        '
        'uiChkPrimaryField
        '
        Me.uiChkPrimaryField.Location = New System.Drawing.Point(17, 89)
        Me.uiChkPrimaryField.Name = "uiChkPrimaryField"
        Me.uiChkPrimaryField.Properties.Caption = "Primary Field - Copy this field when duplicating the record"
        Me.uiChkPrimaryField.Size = New System.Drawing.Size(337, 20)
        Me.uiChkPrimaryField.TabIndex = 2
        '
        'uiChkGenerateHistory
        '
        Me.uiChkGenerateHistory.Location = New System.Drawing.Point(17, 58)
        Me.uiChkGenerateHistory.Name = "uiChkGenerateHistory"
        Me.uiChkGenerateHistory.Properties.Caption = "Generate History - Track changes made to this fields's value in history"
        Me.uiChkGenerateHistory.Size = New System.Drawing.Size(358, 20)
        Me.uiChkGenerateHistory.TabIndex = 1
        '
        'uiChkAllowBlank
        '
        Me.uiChkAllowBlank.Location = New System.Drawing.Point(17, 27)
        Me.uiChkAllowBlank.Name = "uiChkAllowBlank"
        Me.uiChkAllowBlank.Properties.Caption = "Allow Blank - This field can accept empty values"
        Me.uiChkAllowBlank.Size = New System.Drawing.Size(284, 20)
        Me.uiChkAllowBlank.TabIndex = 0
        '
        'pnl4Triggers
        '
        Me.pnl4Triggers.BackColor = System.Drawing.Color.White
        Me.pnl4Triggers.Controls.Add(Me.Panel1)
        Me.pnl4Triggers.Controls.Add(Me.gbTrigger3)
        Me.pnl4Triggers.Controls.Add(Me.gbTrigger2)
        Me.pnl4Triggers.Controls.Add(Me.gbTrigger1)
        Me.pnl4Triggers.Controls.Add(Me.LabelGallanex13)
        Me.pnl4Triggers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl4Triggers.Location = New System.Drawing.Point(0, 0)
        Me.pnl4Triggers.Name = "pnl4Triggers"
        Me.pnl4Triggers.Size = New System.Drawing.Size(414, 369)
        Me.pnl4Triggers.TabIndex = 15
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.LabelControl1)
        Me.Panel1.Location = New System.Drawing.Point(20, 15)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(373, 27)
        Me.Panel1.TabIndex = 245
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(373, 2)
        Me.Panel2.TabIndex = 238
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(109, 16)
        Me.LabelControl1.TabIndex = 236
        Me.LabelControl1.Text = "Set field triggers"
        '
        'gbTrigger3
        '
        Me.gbTrigger3.Controls.Add(Me.ComboBoxGallanex4)
        Me.gbTrigger3.Location = New System.Drawing.Point(37, 244)
        Me.gbTrigger3.Name = "gbTrigger3"
        Me.gbTrigger3.Size = New System.Drawing.Size(263, 53)
        Me.gbTrigger3.TabIndex = 16
        Me.gbTrigger3.TabStop = False
        Me.gbTrigger3.Text = "When leaving a field, launch"
        '
        'ComboBoxGallanex4
        '
        Me.ComboBoxGallanex4.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.ComboBoxGallanex4.Enabled = False
        Me.ComboBoxGallanex4.Location = New System.Drawing.Point(11, 20)
        Me.ComboBoxGallanex4.Name = "ComboBoxGallanex4"
        Me.ComboBoxGallanex4.Size = New System.Drawing.Size(236, 21)
        Me.ComboBoxGallanex4.TabIndex = 13
        '
        'gbTrigger2
        '
        Me.gbTrigger2.Controls.Add(Me.ComboBoxGallanex3)
        Me.gbTrigger2.Location = New System.Drawing.Point(37, 179)
        Me.gbTrigger2.Name = "gbTrigger2"
        Me.gbTrigger2.Size = New System.Drawing.Size(263, 53)
        Me.gbTrigger2.TabIndex = 16
        Me.gbTrigger2.TabStop = False
        Me.gbTrigger2.Text = "When entering a field, launch"
        '
        'ComboBoxGallanex3
        '
        Me.ComboBoxGallanex3.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.ComboBoxGallanex3.Enabled = False
        Me.ComboBoxGallanex3.Location = New System.Drawing.Point(11, 20)
        Me.ComboBoxGallanex3.Name = "ComboBoxGallanex3"
        Me.ComboBoxGallanex3.Size = New System.Drawing.Size(236, 21)
        Me.ComboBoxGallanex3.TabIndex = 13
        '
        'gbTrigger1
        '
        Me.gbTrigger1.Controls.Add(Me.ComboBoxGallanex2)
        Me.gbTrigger1.Location = New System.Drawing.Point(37, 115)
        Me.gbTrigger1.Name = "gbTrigger1"
        Me.gbTrigger1.Size = New System.Drawing.Size(263, 53)
        Me.gbTrigger1.TabIndex = 15
        Me.gbTrigger1.TabStop = False
        Me.gbTrigger1.Text = "When changing a field, launch"
        '
        'ComboBoxGallanex2
        '
        Me.ComboBoxGallanex2.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.ComboBoxGallanex2.Enabled = False
        Me.ComboBoxGallanex2.Location = New System.Drawing.Point(11, 20)
        Me.ComboBoxGallanex2.Name = "ComboBoxGallanex2"
        Me.ComboBoxGallanex2.Size = New System.Drawing.Size(236, 21)
        Me.ComboBoxGallanex2.TabIndex = 13
        '
        'LabelGallanex13
        '
        Me.LabelGallanex13.Location = New System.Drawing.Point(20, 55)
        Me.LabelGallanex13.Name = "LabelGallanex13"
        Me.LabelGallanex13.Size = New System.Drawing.Size(341, 42)
        Me.LabelGallanex13.TabIndex = 5
        Me.LabelGallanex13.Text = "Set a trigger on the field to automaticall schedule an activity series, launch a p" & _
    "rogram, or launch a web site when entering, exiting, or changing information in " & _
    "the field."
        '
        'pnl3Customize
        '
        Me.pnl3Customize.Controls.Add(Me.Panel4)
        Me.pnl3Customize.Controls.Add(Me.uilblDefautlValueNumeric)
        Me.pnl3Customize.Controls.Add(Me.uitxtDefautlValueNumeric)
        Me.pnl3Customize.Controls.Add(Me.cboLogicalDefaultValue)
        Me.pnl3Customize.Controls.Add(Me.numRightPrecision)
        Me.pnl3Customize.Controls.Add(Me.numLeftPrecision)
        Me.pnl3Customize.Controls.Add(Me.numFieldLength)
        Me.pnl3Customize.Controls.Add(Me.lblFieldLength)
        Me.pnl3Customize.Controls.Add(Me.uitxtFieldFormat)
        Me.pnl3Customize.Controls.Add(Me.LabelGallanex7)
        Me.pnl3Customize.Controls.Add(Me.uilblFieldFormat)
        Me.pnl3Customize.Controls.Add(Me.lblRightPrecision)
        Me.pnl3Customize.Controls.Add(Me.lblLeftPrecision)
        Me.pnl3Customize.Controls.Add(Me.uicboDefautlValue)
        Me.pnl3Customize.Controls.Add(Me.uilblDefautlValue)
        Me.pnl3Customize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl3Customize.Location = New System.Drawing.Point(0, 0)
        Me.pnl3Customize.Name = "pnl3Customize"
        Me.pnl3Customize.Size = New System.Drawing.Size(414, 369)
        Me.pnl3Customize.TabIndex = 14
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Controls.Add(Me.LabelControl2)
        Me.Panel4.Location = New System.Drawing.Point(20, 15)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(373, 27)
        Me.Panel4.TabIndex = 246
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 25)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(373, 2)
        Me.Panel5.TabIndex = 238
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseBackColor = True
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(158, 16)
        Me.LabelControl2.TabIndex = 236
        Me.LabelControl2.Text = "Customize field behavior"
        '
        'uilblDefautlValueNumeric
        '
        Me.uilblDefautlValueNumeric.AutoSize = True
        Me.uilblDefautlValueNumeric.Location = New System.Drawing.Point(23, 193)
        Me.uilblDefautlValueNumeric.Name = "uilblDefautlValueNumeric"
        Me.uilblDefautlValueNumeric.Size = New System.Drawing.Size(124, 13)
        Me.uilblDefautlValueNumeric.TabIndex = 17
        Me.uilblDefautlValueNumeric.Text = "Default value (optional):"
        '
        'uitxtDefautlValueNumeric
        '
        Me.uitxtDefautlValueNumeric.BackColor = System.Drawing.Color.White
        Me.uitxtDefautlValueNumeric.DecimalDigits = 0
        Me.uitxtDefautlValueNumeric.Location = New System.Drawing.Point(24, 212)
        Me.uitxtDefautlValueNumeric.Name = "uitxtDefautlValueNumeric"
        Me.uitxtDefautlValueNumeric.Size = New System.Drawing.Size(126, 21)
        Me.uitxtDefautlValueNumeric.TabIndex = 16
        Me.uitxtDefautlValueNumeric.Text = "0"
        Me.uitxtDefautlValueNumeric.Value = New Decimal(0)
        '
        'cboLogicalDefaultValue
        '
        Me.cboLogicalDefaultValue.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.IsSeparator = False
        UiComboBoxItem1.Text = "False"
        UiComboBoxItem1.Value = False
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.IsSeparator = False
        UiComboBoxItem2.Text = "True"
        UiComboBoxItem2.Value = True
        Me.cboLogicalDefaultValue.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2})
        Me.cboLogicalDefaultValue.Location = New System.Drawing.Point(20, 119)
        Me.cboLogicalDefaultValue.Name = "cboLogicalDefaultValue"
        Me.cboLogicalDefaultValue.Size = New System.Drawing.Size(110, 21)
        Me.cboLogicalDefaultValue.TabIndex = 15
        Me.cboLogicalDefaultValue.Visible = False
        '
        'numRightPrecision
        '
        Me.numRightPrecision.Location = New System.Drawing.Point(24, 299)
        Me.numRightPrecision.Name = "numRightPrecision"
        Me.numRightPrecision.Size = New System.Drawing.Size(49, 21)
        Me.numRightPrecision.TabIndex = 13
        Me.numRightPrecision.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'numLeftPrecision
        '
        Me.numLeftPrecision.Location = New System.Drawing.Point(23, 256)
        Me.numLeftPrecision.Name = "numLeftPrecision"
        Me.numLeftPrecision.Size = New System.Drawing.Size(49, 21)
        Me.numLeftPrecision.TabIndex = 12
        Me.numLeftPrecision.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'numFieldLength
        '
        Me.numFieldLength.DecimalDigits = 0
        Me.numFieldLength.Location = New System.Drawing.Point(24, 212)
        Me.numFieldLength.Name = "numFieldLength"
        Me.numFieldLength.Size = New System.Drawing.Size(126, 21)
        Me.numFieldLength.TabIndex = 11
        Me.numFieldLength.Text = "0"
        Me.numFieldLength.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numFieldLength.Value = New Decimal(0)
        '
        'lblFieldLength
        '
        Me.lblFieldLength.AutoSize = True
        Me.lblFieldLength.Location = New System.Drawing.Point(22, 193)
        Me.lblFieldLength.Name = "lblFieldLength"
        Me.lblFieldLength.Size = New System.Drawing.Size(66, 13)
        Me.lblFieldLength.TabIndex = 10
        Me.lblFieldLength.Text = "Field length:"
        '
        'uitxtFieldFormat
        '
        Me.uitxtFieldFormat.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.uitxtFieldFormat.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.uitxtFieldFormat.BackGroundColor = System.Drawing.Color.White
        Me.uitxtFieldFormat.BorderColor = System.Drawing.Color.FromArgb(CType(CType(198, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.uitxtFieldFormat.BorderSize = 1
        Me.uitxtFieldFormat.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.uitxtFieldFormat.CornerDiameter = 4
        Me.uitxtFieldFormat.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.uitxtFieldFormat.DateValue = New Date(CType(0, Long))
        Me.uitxtFieldFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uitxtFieldFormat.FontColor = System.Drawing.Color.Black
        Me.uitxtFieldFormat.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uitxtFieldFormat.hasPickList = False
        Me.uitxtFieldFormat.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.uitxtFieldFormat.isReadOnly = False
        Me.uitxtFieldFormat.LabelText = Nothing
        Me.uitxtFieldFormat.LabelWidth = 90
        Me.uitxtFieldFormat.LayoutFieldText = ""
        Me.uitxtFieldFormat.LayoutLabelText = ""
        Me.uitxtFieldFormat.Location = New System.Drawing.Point(20, 163)
        Me.uitxtFieldFormat.MultiLine = False
        Me.uitxtFieldFormat.Name = "uitxtFieldFormat"
        Me.uitxtFieldFormat.Padding = New System.Windows.Forms.Padding(3, 2, 5, 2)
        Me.uitxtFieldFormat.ShowLabel = False
        Me.uitxtFieldFormat.Size = New System.Drawing.Size(355, 25)
        Me.uitxtFieldFormat.SoftenUnFocus = True
        Me.uitxtFieldFormat.TabIndex = 9
        Me.uitxtFieldFormat.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.uitxtFieldFormat.Value = ""
        '
        'LabelGallanex7
        '
        Me.LabelGallanex7.Location = New System.Drawing.Point(20, 65)
        Me.LabelGallanex7.Name = "LabelGallanex7"
        Me.LabelGallanex7.Size = New System.Drawing.Size(355, 24)
        Me.LabelGallanex7.TabIndex = 5
        Me.LabelGallanex7.Text = "Specify formats or rules for entering data in this field."
        '
        'uilblFieldFormat
        '
        Me.uilblFieldFormat.AutoSize = True
        Me.uilblFieldFormat.Location = New System.Drawing.Point(20, 148)
        Me.uilblFieldFormat.Name = "uilblFieldFormat"
        Me.uilblFieldFormat.Size = New System.Drawing.Size(117, 13)
        Me.uilblFieldFormat.TabIndex = 7
        Me.uilblFieldFormat.Text = "Field format (optional):"
        '
        'lblRightPrecision
        '
        Me.lblRightPrecision.AutoSize = True
        Me.lblRightPrecision.Location = New System.Drawing.Point(22, 281)
        Me.lblRightPrecision.Name = "lblRightPrecision"
        Me.lblRightPrecision.Size = New System.Drawing.Size(67, 13)
        Me.lblRightPrecision.TabIndex = 14
        Me.lblRightPrecision.Text = "To the right:"
        '
        'lblLeftPrecision
        '
        Me.lblLeftPrecision.AutoSize = True
        Me.lblLeftPrecision.Location = New System.Drawing.Point(22, 239)
        Me.lblLeftPrecision.Name = "lblLeftPrecision"
        Me.lblLeftPrecision.Size = New System.Drawing.Size(299, 13)
        Me.lblLeftPrecision.TabIndex = 14
        Me.lblLeftPrecision.Text = "Number of decimal places to the left of the decimal separator"
        '
        'uicboDefautlValue
        '
        Me.uicboDefautlValue.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.uicboDefautlValue.Location = New System.Drawing.Point(20, 120)
        Me.uicboDefautlValue.Name = "uicboDefautlValue"
        Me.uicboDefautlValue.Size = New System.Drawing.Size(355, 21)
        Me.uicboDefautlValue.TabIndex = 18
        '
        'uilblDefautlValue
        '
        Me.uilblDefautlValue.AutoSize = True
        Me.uilblDefautlValue.Location = New System.Drawing.Point(21, 105)
        Me.uilblDefautlValue.Name = "uilblDefautlValue"
        Me.uilblDefautlValue.Size = New System.Drawing.Size(124, 13)
        Me.uilblDefautlValue.TabIndex = 6
        Me.uilblDefautlValue.Text = "Default value (optional):"
        '
        'pnl2Behavior
        '
        Me.pnl2Behavior.Controls.Add(Me.Panel6)
        Me.pnl2Behavior.Controls.Add(Me.uiChkTypeAhead)
        Me.pnl2Behavior.Controls.Add(Me.uiChkShowDescription)
        Me.pnl2Behavior.Controls.Add(Me.uiChkMultiSelect)
        Me.pnl2Behavior.Controls.Add(Me.uiChkLimitToList)
        Me.pnl2Behavior.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl2Behavior.Location = New System.Drawing.Point(0, 0)
        Me.pnl2Behavior.Name = "pnl2Behavior"
        Me.pnl2Behavior.Size = New System.Drawing.Size(414, 369)
        Me.pnl2Behavior.TabIndex = 16
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Panel7)
        Me.Panel6.Controls.Add(Me.LabelControl3)
        Me.Panel6.Location = New System.Drawing.Point(20, 15)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(373, 27)
        Me.Panel6.TabIndex = 245
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel7.Location = New System.Drawing.Point(0, 25)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(373, 2)
        Me.Panel7.TabIndex = 238
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseBackColor = True
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(3, 3)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(209, 16)
        Me.LabelControl3.TabIndex = 236
        Me.LabelControl3.Text = "Customize field and list behavior"
        '
        'uiChkTypeAhead
        '
        Me.uiChkTypeAhead.Location = New System.Drawing.Point(20, 152)
        Me.uiChkTypeAhead.Name = "uiChkTypeAhead"
        Me.uiChkTypeAhead.Properties.Caption = "Enabled Type-ahead - As users types, list values are displayed."
        Me.uiChkTypeAhead.Size = New System.Drawing.Size(365, 20)
        Me.uiChkTypeAhead.TabIndex = 14
        '
        'uiChkShowDescription
        '
        Me.uiChkShowDescription.Location = New System.Drawing.Point(20, 122)
        Me.uiChkShowDescription.Name = "uiChkShowDescription"
        Me.uiChkShowDescription.Properties.Caption = "Show Descriptions - Displays description text along with the list values."
        Me.uiChkShowDescription.Size = New System.Drawing.Size(382, 20)
        Me.uiChkShowDescription.TabIndex = 2
        '
        'uiChkMultiSelect
        '
        Me.uiChkMultiSelect.Location = New System.Drawing.Point(20, 91)
        Me.uiChkMultiSelect.Name = "uiChkMultiSelect"
        Me.uiChkMultiSelect.Properties.Caption = "Allow Multi-Select - The users can select multiple values from the list."
        Me.uiChkMultiSelect.Size = New System.Drawing.Size(391, 20)
        Me.uiChkMultiSelect.TabIndex = 1
        '
        'uiChkLimitToList
        '
        Me.uiChkLimitToList.Location = New System.Drawing.Point(20, 60)
        Me.uiChkLimitToList.Name = "uiChkLimitToList"
        Me.uiChkLimitToList.Properties.Caption = "Limit to List - Allows users to select from the drop-down list only."
        Me.uiChkLimitToList.Size = New System.Drawing.Size(370, 20)
        Me.uiChkLimitToList.TabIndex = 0
        '
        'frmSubEntityFieldsGallanex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(414, 429)
        Me.Controls.Add(Me.Panel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSubEntityFieldsGallanex"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Define Fields"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.pnl1FieldName.ResumeLayout(False)
        Me.pnl1FieldName.PerformLayout()
        Me.Panel54.ResumeLayout(False)
        Me.Panel54.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.uichkAllowEditing.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkDropDown.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkPrimaryField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkGenerateHistory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkAllowBlank.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl4Triggers.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.gbTrigger3.ResumeLayout(False)
        Me.gbTrigger2.ResumeLayout(False)
        Me.gbTrigger1.ResumeLayout(False)
        Me.pnl3Customize.ResumeLayout(False)
        Me.pnl3Customize.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.numRightPrecision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numLeftPrecision, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl2Behavior.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.uiChkTypeAhead.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkShowDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkMultiSelect.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiChkLimitToList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnNext As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnBack As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnFinish As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pnl1FieldName As System.Windows.Forms.Panel
    Friend WithEvents txtAlias As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents LabelGallanex10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDropdownCreate As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents btnDropdownEdit As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uichkAllowEditing As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uicboPickList As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents uiChkDropDown As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiChkPrimaryField As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiChkGenerateHistory As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiChkAllowBlank As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uicboACTDataType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents txtFieldName As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents LabelGallanex4 As System.Windows.Forms.Label
    Friend WithEvents LabelGallanex2 As System.Windows.Forms.Label
    Friend WithEvents pnl4Triggers As System.Windows.Forms.Panel
    Friend WithEvents gbTrigger3 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxGallanex4 As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents gbTrigger2 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxGallanex3 As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents gbTrigger1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxGallanex2 As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents LabelGallanex13 As System.Windows.Forms.Label
    Friend WithEvents pnl3Customize As System.Windows.Forms.Panel
    Friend WithEvents uilblDefautlValueNumeric As System.Windows.Forms.Label
    Friend WithEvents uitxtDefautlValueNumeric As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents cboLogicalDefaultValue As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents numRightPrecision As System.Windows.Forms.NumericUpDown
    Friend WithEvents numLeftPrecision As System.Windows.Forms.NumericUpDown
    Friend WithEvents numFieldLength As Janus.Windows.GridEX.EditControls.NumericEditBox
    Friend WithEvents lblFieldLength As System.Windows.Forms.Label
    Friend WithEvents uitxtFieldFormat As Gallanex.Common.Classes.CustomControls.BaseControlUICharacter
    Friend WithEvents LabelGallanex7 As System.Windows.Forms.Label
    Friend WithEvents uilblFieldFormat As System.Windows.Forms.Label
    Friend WithEvents lblRightPrecision As System.Windows.Forms.Label
    Friend WithEvents lblLeftPrecision As System.Windows.Forms.Label
    Friend WithEvents uicboDefautlValue As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents uilblDefautlValue As System.Windows.Forms.Label
    Friend WithEvents pnl2Behavior As System.Windows.Forms.Panel
    Friend WithEvents uiChkTypeAhead As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiChkShowDescription As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiChkMultiSelect As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents uiChkLimitToList As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel54 As System.Windows.Forms.Panel
    Friend WithEvents Panel55 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl41 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
End Class
