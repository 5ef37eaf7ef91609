<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRulesCVP
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRulesCVP))
        Me.cldStyle = New System.Windows.Forms.ColorDialog()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.cmbConditionBoolean = New System.Windows.Forms.ComboBox()
        Me.TxtValue2 = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.cmbFields = New System.Windows.Forms.ComboBox()
        Me.cmbCondition = New System.Windows.Forms.ComboBox()
        Me.lblCondition = New System.Windows.Forms.Label()
        Me.txtDateTo = New System.Windows.Forms.TextBox()
        Me.radDateRange = New System.Windows.Forms.RadioButton()
        Me.txtValue1 = New System.Windows.Forms.TextBox()
        Me.lblFuture = New System.Windows.Forms.Label()
        Me.lblCurrentDate = New System.Windows.Forms.Label()
        Me.radValue = New System.Windows.Forms.RadioButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.jsgConditions = New Janus.Windows.GridEX.GridEX()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.lblTextColor = New System.Windows.Forms.Label()
        Me.lblBkgColor1 = New System.Windows.Forms.Label()
        Me.cmbFieldsSelect = New System.Windows.Forms.ComboBox()
        Me.btnBkgColor1 = New System.Windows.Forms.Button()
        Me.chkColumnsAll = New DevExpress.XtraEditors.CheckEdit()
        Me.label11 = New System.Windows.Forms.Label()
        Me.cmbItemBkgStyle = New System.Windows.Forms.ComboBox()
        Me.label8 = New System.Windows.Forms.Label()
        Me.lblBkgColor2 = New System.Windows.Forms.Label()
        Me.btnBkgColor2 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbAppearence = New System.Windows.Forms.ComboBox()
        Me.btnTextColor = New System.Windows.Forms.Button()
        Me.lblRowsFont = New System.Windows.Forms.Label()
        Me.btnRowsFont = New System.Windows.Forms.Button()
        Me.uiBtnClose = New System.Windows.Forms.Button()
        Me.uiBtnSave = New System.Windows.Forms.Button()
        Me.uiBtnRemove = New System.Windows.Forms.Button()
        Me.uiBtnAdd = New System.Windows.Forms.Button()
        Me.lblBkgColorTop = New System.Windows.Forms.Label()
        Me.chkApplyToTaskList = New DevExpress.XtraEditors.CheckEdit()
        Me.groupConditionColor = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.groupConditionCriteria = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.groupConditionRuleName = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.jsgConditions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkColumnsAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkApplyToTaskList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupConditionColor.SuspendLayout()
        Me.groupConditionCriteria.SuspendLayout()
        Me.groupConditionRuleName.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnRemove)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnSave)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnAdd)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnClose)
        Me.pnlBottonMaster.Controls.Add(Me.chkApplyToTaskList)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 506)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(749, 65)
        '
        'cldStyle
        '
        Me.cldStyle.AnyColor = True
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtName.Location = New System.Drawing.Point(22, 32)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(241, 21)
        Me.txtName.TabIndex = 0
        '
        'cmbConditionBoolean
        '
        Me.cmbConditionBoolean.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbConditionBoolean.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbConditionBoolean.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbConditionBoolean.ItemHeight = 13
        Me.cmbConditionBoolean.Items.AddRange(New Object() {"Is TRUE", "Is FALSE", "IsNot TRUE", "IsNot FALSE", "Is NULL", "IsNot NULL"})
        Me.cmbConditionBoolean.Location = New System.Drawing.Point(84, 67)
        Me.cmbConditionBoolean.Name = "cmbConditionBoolean"
        Me.cmbConditionBoolean.Size = New System.Drawing.Size(208, 21)
        Me.cmbConditionBoolean.TabIndex = 30
        Me.cmbConditionBoolean.Visible = False
        '
        'TxtValue2
        '
        Me.TxtValue2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.TxtValue2.Location = New System.Drawing.Point(172, 121)
        Me.TxtValue2.Name = "TxtValue2"
        Me.TxtValue2.Size = New System.Drawing.Size(120, 21)
        Me.TxtValue2.TabIndex = 4
        Me.TxtValue2.Visible = False
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.label2.Location = New System.Drawing.Point(32, 43)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(46, 13)
        Me.label2.TabIndex = 13
        Me.label2.Text = "Column:"
        '
        'cmbFields
        '
        Me.cmbFields.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFields.DisplayMember = "Text"
        Me.cmbFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFields.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbFields.ItemHeight = 13
        Me.cmbFields.Location = New System.Drawing.Point(84, 38)
        Me.cmbFields.Name = "cmbFields"
        Me.cmbFields.Size = New System.Drawing.Size(208, 21)
        Me.cmbFields.TabIndex = 0
        Me.cmbFields.ValueMember = "Value"
        '
        'cmbCondition
        '
        Me.cmbCondition.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCondition.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbCondition.ItemHeight = 13
        Me.cmbCondition.Location = New System.Drawing.Point(85, 67)
        Me.cmbCondition.Name = "cmbCondition"
        Me.cmbCondition.Size = New System.Drawing.Size(168, 21)
        Me.cmbCondition.TabIndex = 1
        '
        'lblCondition
        '
        Me.lblCondition.AutoSize = True
        Me.lblCondition.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCondition.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblCondition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCondition.Location = New System.Drawing.Point(11, 72)
        Me.lblCondition.Name = "lblCondition"
        Me.lblCondition.Size = New System.Drawing.Size(67, 13)
        Me.lblCondition.TabIndex = 14
        Me.lblCondition.Text = "Comparison:"
        '
        'txtDateTo
        '
        Me.txtDateTo.Location = New System.Drawing.Point(149, 93)
        Me.txtDateTo.MaxLength = 3
        Me.txtDateTo.Name = "txtDateTo"
        Me.txtDateTo.Size = New System.Drawing.Size(28, 21)
        Me.txtDateTo.TabIndex = 2
        '
        'radDateRange
        '
        Me.radDateRange.Location = New System.Drawing.Point(15, 94)
        Me.radDateRange.Name = "radDateRange"
        Me.radDateRange.Size = New System.Drawing.Size(67, 26)
        Me.radDateRange.TabIndex = 5
        Me.radDateRange.Text = "Date"
        '
        'txtValue1
        '
        Me.txtValue1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtValue1.Location = New System.Drawing.Point(84, 121)
        Me.txtValue1.Name = "txtValue1"
        Me.txtValue1.Size = New System.Drawing.Size(208, 21)
        Me.txtValue1.TabIndex = 3
        '
        'lblFuture
        '
        Me.lblFuture.AutoSize = True
        Me.lblFuture.Enabled = False
        Me.lblFuture.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblFuture.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblFuture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblFuture.Location = New System.Drawing.Point(181, 100)
        Me.lblFuture.Name = "lblFuture"
        Me.lblFuture.Size = New System.Drawing.Size(34, 13)
        Me.lblFuture.TabIndex = 3
        Me.lblFuture.Text = "days."
        '
        'lblCurrentDate
        '
        Me.lblCurrentDate.AutoSize = True
        Me.lblCurrentDate.Enabled = False
        Me.lblCurrentDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCurrentDate.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblCurrentDate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCurrentDate.Location = New System.Drawing.Point(88, 100)
        Me.lblCurrentDate.Name = "lblCurrentDate"
        Me.lblCurrentDate.Size = New System.Drawing.Size(59, 13)
        Me.lblCurrentDate.TabIndex = 2
        Me.lblCurrentDate.Text = "Today plus"
        '
        'radValue
        '
        Me.radValue.Location = New System.Drawing.Point(15, 120)
        Me.radValue.Name = "radValue"
        Me.radValue.Size = New System.Drawing.Size(69, 26)
        Me.radValue.TabIndex = 28
        Me.radValue.Text = "Value"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'jsgConditions
        '
        Me.jsgConditions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.jsgConditions.ColumnAutoResize = True
        Me.jsgConditions.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        Me.jsgConditions.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        Me.jsgConditions.Cursor = System.Windows.Forms.Cursors.Default
        GridEXLayout1.LayoutString = resources.GetString("jsgConditions_DesignTimeLayout.LayoutString")
        Me.jsgConditions.DesignTimeLayout = GridEXLayout1
        Me.jsgConditions.GroupByBoxVisible = False
        Me.jsgConditions.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.jsgConditions.Location = New System.Drawing.Point(12, 21)
        Me.jsgConditions.Name = "jsgConditions"
        Me.jsgConditions.Size = New System.Drawing.Size(385, 471)
        Me.jsgConditions.TabIndex = 4
        '
        'FontDialog1
        '
        Me.FontDialog1.AllowVerticalFonts = False
        Me.FontDialog1.FontMustExist = True
        Me.FontDialog1.ShowColor = True
        '
        'lblTextColor
        '
        Me.lblTextColor.BackColor = System.Drawing.Color.White
        Me.lblTextColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTextColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTextColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblTextColor.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTextColor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTextColor.Location = New System.Drawing.Point(247, 176)
        Me.lblTextColor.Name = "lblTextColor"
        Me.lblTextColor.Size = New System.Drawing.Size(30, 13)
        Me.lblTextColor.TabIndex = 73
        Me.lblTextColor.Text = "///"
        Me.lblTextColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBkgColor1
        '
        Me.lblBkgColor1.BackColor = System.Drawing.Color.White
        Me.lblBkgColor1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBkgColor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgColor1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgColor1.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgColor1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBkgColor1.Location = New System.Drawing.Point(175, 82)
        Me.lblBkgColor1.Name = "lblBkgColor1"
        Me.lblBkgColor1.Size = New System.Drawing.Size(114, 15)
        Me.lblBkgColor1.TabIndex = 45
        Me.lblBkgColor1.Text = "///"
        '
        'cmbFieldsSelect
        '
        Me.cmbFieldsSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFieldsSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldsSelect.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbFieldsSelect.ItemHeight = 13
        Me.cmbFieldsSelect.Location = New System.Drawing.Point(97, 44)
        Me.cmbFieldsSelect.Name = "cmbFieldsSelect"
        Me.cmbFieldsSelect.Size = New System.Drawing.Size(196, 21)
        Me.cmbFieldsSelect.TabIndex = 0
        '
        'btnBkgColor1
        '
        Me.btnBkgColor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor1.Location = New System.Drawing.Point(97, 78)
        Me.btnBkgColor1.Name = "btnBkgColor1"
        Me.btnBkgColor1.Size = New System.Drawing.Size(196, 22)
        Me.btnBkgColor1.TabIndex = 1
        Me.btnBkgColor1.Text = " Select Color"
        Me.btnBkgColor1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkColumnsAll
        '
        Me.chkColumnsAll.Location = New System.Drawing.Point(8, 47)
        Me.chkColumnsAll.Name = "chkColumnsAll"
        Me.chkColumnsAll.Properties.Caption = "All Columns"
        Me.chkColumnsAll.Size = New System.Drawing.Size(103, 19)
        Me.chkColumnsAll.TabIndex = 8
        '
        'label11
        '
        Me.label11.AutoSize = True
        Me.label11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label11.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.label11.Location = New System.Drawing.Point(27, 146)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(52, 13)
        Me.label11.TabIndex = 38
        Me.label11.Text = "Gradient:"
        '
        'cmbItemBkgStyle
        '
        Me.cmbItemBkgStyle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbItemBkgStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbItemBkgStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbItemBkgStyle.ItemHeight = 13
        Me.cmbItemBkgStyle.Location = New System.Drawing.Point(97, 140)
        Me.cmbItemBkgStyle.Name = "cmbItemBkgStyle"
        Me.cmbItemBkgStyle.Size = New System.Drawing.Size(139, 21)
        Me.cmbItemBkgStyle.TabIndex = 3
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.label8.Location = New System.Drawing.Point(43, 82)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(36, 13)
        Me.label8.TabIndex = 41
        Me.label8.Text = "Color:"
        '
        'lblBkgColor2
        '
        Me.lblBkgColor2.BackColor = System.Drawing.Color.White
        Me.lblBkgColor2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBkgColor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgColor2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgColor2.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgColor2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBkgColor2.Location = New System.Drawing.Point(247, 142)
        Me.lblBkgColor2.Name = "lblBkgColor2"
        Me.lblBkgColor2.Size = New System.Drawing.Size(30, 13)
        Me.lblBkgColor2.TabIndex = 47
        Me.lblBkgColor2.Text = "///"
        '
        'btnBkgColor2
        '
        Me.btnBkgColor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor2.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Bold)
        Me.btnBkgColor2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor2.Location = New System.Drawing.Point(243, 138)
        Me.btnBkgColor2.Name = "btnBkgColor2"
        Me.btnBkgColor2.Size = New System.Drawing.Size(50, 21)
        Me.btnBkgColor2.TabIndex = 4
        Me.btnBkgColor2.Text = "..."
        Me.btnBkgColor2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(44, 112)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 13)
        Me.Label10.TabIndex = 52
        Me.Label10.Text = "Style:"
        '
        'cmbAppearence
        '
        Me.cmbAppearence.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAppearence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAppearence.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbAppearence.ItemHeight = 13
        Me.cmbAppearence.Location = New System.Drawing.Point(97, 108)
        Me.cmbAppearence.Name = "cmbAppearence"
        Me.cmbAppearence.Size = New System.Drawing.Size(196, 21)
        Me.cmbAppearence.TabIndex = 2
        '
        'btnTextColor
        '
        Me.btnTextColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTextColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTextColor.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Bold)
        Me.btnTextColor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnTextColor.Location = New System.Drawing.Point(243, 172)
        Me.btnTextColor.Name = "btnTextColor"
        Me.btnTextColor.Size = New System.Drawing.Size(50, 22)
        Me.btnTextColor.TabIndex = 6
        Me.btnTextColor.Text = "..."
        Me.btnTextColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRowsFont
        '
        Me.lblRowsFont.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRowsFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblRowsFont.Location = New System.Drawing.Point(97, 171)
        Me.lblRowsFont.Name = "lblRowsFont"
        Me.lblRowsFont.Size = New System.Drawing.Size(137, 21)
        Me.lblRowsFont.TabIndex = 5
        Me.lblRowsFont.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnRowsFont
        '
        Me.btnRowsFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRowsFont.Location = New System.Drawing.Point(31, 172)
        Me.btnRowsFont.Name = "btnRowsFont"
        Me.btnRowsFont.Size = New System.Drawing.Size(48, 22)
        Me.btnRowsFont.TabIndex = 7
        Me.btnRowsFont.Text = "Font..."
        '
        'uiBtnClose
        '
        Me.uiBtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnClose.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnClose.Location = New System.Drawing.Point(614, 17)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnClose.TabIndex = 3
        Me.uiBtnClose.Text = "&Close"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSave.Enabled = False
        Me.uiBtnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnSave.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnSave.Location = New System.Drawing.Point(464, 17)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnSave.TabIndex = 2
        Me.uiBtnSave.Text = "&Save"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemove.Enabled = False
        Me.uiBtnRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnRemove.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnRemove.Location = New System.Drawing.Point(148, 17)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnRemove.TabIndex = 1
        Me.uiBtnRemove.Text = "Remove"
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnAdd.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnAdd.Location = New System.Drawing.Point(12, 17)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnAdd.TabIndex = 0
        Me.uiBtnAdd.Text = "&Add"
        '
        'lblBkgColorTop
        '
        Me.lblBkgColorTop.BackColor = System.Drawing.Color.White
        Me.lblBkgColorTop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgColorTop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgColorTop.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgColorTop.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBkgColorTop.Location = New System.Drawing.Point(269, 32)
        Me.lblBkgColorTop.Name = "lblBkgColorTop"
        Me.lblBkgColorTop.Size = New System.Drawing.Size(40, 21)
        Me.lblBkgColorTop.TabIndex = 77
        Me.lblBkgColorTop.Text = "///"
        '
        'chkApplyToTaskList
        '
        Me.chkApplyToTaskList.Location = New System.Drawing.Point(293, 26)
        Me.chkApplyToTaskList.Name = "chkApplyToTaskList"
        Me.chkApplyToTaskList.Properties.Caption = "Apply color rules to task list"
        Me.chkApplyToTaskList.Size = New System.Drawing.Size(153, 19)
        Me.chkApplyToTaskList.TabIndex = 155
        Me.chkApplyToTaskList.Visible = False
        '
        'groupConditionColor
        '
        Me.groupConditionColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupConditionColor.BackColor = System.Drawing.Color.WhiteSmoke
        Me.groupConditionColor.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionColor.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionColor.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionColor.Controls.Add(Me.lblTextColor)
        Me.groupConditionColor.Controls.Add(Me.cmbFieldsSelect)
        Me.groupConditionColor.Controls.Add(Me.lblBkgColor1)
        Me.groupConditionColor.Controls.Add(Me.btnBkgColor2)
        Me.groupConditionColor.Controls.Add(Me.btnRowsFont)
        Me.groupConditionColor.Controls.Add(Me.lblBkgColor2)
        Me.groupConditionColor.Controls.Add(Me.lblRowsFont)
        Me.groupConditionColor.Controls.Add(Me.label8)
        Me.groupConditionColor.Controls.Add(Me.btnBkgColor1)
        Me.groupConditionColor.Controls.Add(Me.cmbItemBkgStyle)
        Me.groupConditionColor.Controls.Add(Me.btnTextColor)
        Me.groupConditionColor.Controls.Add(Me.Label10)
        Me.groupConditionColor.Controls.Add(Me.chkColumnsAll)
        Me.groupConditionColor.Controls.Add(Me.label11)
        Me.groupConditionColor.Controls.Add(Me.cmbAppearence)
        Me.groupConditionColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupConditionColor.Location = New System.Drawing.Point(416, 278)
        Me.groupConditionColor.Margin = New System.Windows.Forms.Padding(0)
        Me.groupConditionColor.Name = "groupConditionColor"
        Me.groupConditionColor.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.groupConditionColor.PanelHelpURL = "https://www.help-portal.example/help.aspx"
        Me.groupConditionColor.PanelHotTrack = False
        Me.groupConditionColor.PanelShowHelp = False
        Me.groupConditionColor.PanelShowVideo = False
        Me.groupConditionColor.PanelTitle = "Color and Font"
        Me.groupConditionColor.PanelTooltip = "Use this button to open the help video"
        Me.groupConditionColor.Size = New System.Drawing.Size(321, 214)
        Me.groupConditionColor.TabIndex = 163
        '
        'groupConditionCriteria
        '
        Me.groupConditionCriteria.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupConditionCriteria.BackColor = System.Drawing.Color.WhiteSmoke
        Me.groupConditionCriteria.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionCriteria.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionCriteria.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionCriteria.Controls.Add(Me.cmbConditionBoolean)
        Me.groupConditionCriteria.Controls.Add(Me.cmbFields)
        Me.groupConditionCriteria.Controls.Add(Me.TxtValue2)
        Me.groupConditionCriteria.Controls.Add(Me.txtDateTo)
        Me.groupConditionCriteria.Controls.Add(Me.radValue)
        Me.groupConditionCriteria.Controls.Add(Me.radDateRange)
        Me.groupConditionCriteria.Controls.Add(Me.label2)
        Me.groupConditionCriteria.Controls.Add(Me.lblCondition)
        Me.groupConditionCriteria.Controls.Add(Me.lblCurrentDate)
        Me.groupConditionCriteria.Controls.Add(Me.txtValue1)
        Me.groupConditionCriteria.Controls.Add(Me.lblFuture)
        Me.groupConditionCriteria.Controls.Add(Me.cmbCondition)
        Me.groupConditionCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupConditionCriteria.Location = New System.Drawing.Point(416, 115)
        Me.groupConditionCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.groupConditionCriteria.Name = "groupConditionCriteria"
        Me.groupConditionCriteria.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.groupConditionCriteria.PanelHelpURL = "https://www.help-portal.example/help.aspx"
        Me.groupConditionCriteria.PanelHotTrack = False
        Me.groupConditionCriteria.PanelShowHelp = False
        Me.groupConditionCriteria.PanelShowVideo = False
        Me.groupConditionCriteria.PanelTitle = "Rule Condition"
        Me.groupConditionCriteria.PanelTooltip = "Use this button to open the help video"
        Me.groupConditionCriteria.Size = New System.Drawing.Size(321, 153)
        Me.groupConditionCriteria.TabIndex = 162
        '
        'groupConditionRuleName
        '
        Me.groupConditionRuleName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupConditionRuleName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.groupConditionRuleName.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionRuleName.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionRuleName.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionRuleName.Controls.Add(Me.Label12)
        Me.groupConditionRuleName.Controls.Add(Me.txtName)
        Me.groupConditionRuleName.Controls.Add(Me.lblBkgColorTop)
        Me.groupConditionRuleName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupConditionRuleName.Location = New System.Drawing.Point(416, 21)
        Me.groupConditionRuleName.Margin = New System.Windows.Forms.Padding(0)
        Me.groupConditionRuleName.Name = "groupConditionRuleName"
        Me.groupConditionRuleName.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.groupConditionRuleName.PanelHelpURL = "https://www.help-portal.example/help.aspx"
        Me.groupConditionRuleName.PanelHotTrack = False
        Me.groupConditionRuleName.PanelShowHelp = False
        Me.groupConditionRuleName.PanelShowVideo = False
        Me.groupConditionRuleName.PanelTitle = "Rule Name"
        Me.groupConditionRuleName.PanelTooltip = "Use this button to open the help video"
        Me.groupConditionRuleName.Size = New System.Drawing.Size(321, 81)
        Me.groupConditionRuleName.TabIndex = 161
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label12.ForeColor = System.Drawing.Color.DimGray
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(27, 58)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(199, 13)
        Me.Label12.TabIndex = 78
        Me.Label12.Text = "Color rules applied in alphabetical order."
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmRulesCVP
        '
        Me.AcceptButton = Me.uiBtnAdd
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.uiBtnClose
        Me.ClientSize = New System.Drawing.Size(749, 571)
        Me.Controls.Add(Me.groupConditionColor)
        Me.Controls.Add(Me.groupConditionCriteria)
        Me.Controls.Add(Me.groupConditionRuleName)
        Me.Controls.Add(Me.jsgConditions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmRulesCVP"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Color Rules"
        Me.Controls.SetChildIndex(Me.jsgConditions, 0)
        Me.Controls.SetChildIndex(Me.groupConditionRuleName, 0)
        Me.Controls.SetChildIndex(Me.groupConditionCriteria, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.groupConditionColor, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.jsgConditions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkColumnsAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkApplyToTaskList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupConditionColor.ResumeLayout(False)
        Me.groupConditionColor.PerformLayout()
        Me.groupConditionCriteria.ResumeLayout(False)
        Me.groupConditionCriteria.PerformLayout()
        Me.groupConditionRuleName.ResumeLayout(False)
        Me.groupConditionRuleName.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbConditionBoolean As System.Windows.Forms.ComboBox
    Friend WithEvents chkApplyToTaskList As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents groupConditionColor As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents groupConditionCriteria As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents groupConditionRuleName As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cldStyle As System.Windows.Forms.ColorDialog
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents lblCondition As System.Windows.Forms.Label
    Friend WithEvents cmbFields As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCondition As System.Windows.Forms.ComboBox
    Friend WithEvents jsgConditions As Janus.Windows.GridEX.GridEX
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TabAppearence As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents txtDateTo As System.Windows.Forms.TextBox
    Friend WithEvents radDateRange As System.Windows.Forms.RadioButton
    Friend WithEvents radValue As System.Windows.Forms.RadioButton
    Friend WithEvents txtValue1 As System.Windows.Forms.TextBox
    Friend WithEvents uiBtnAdd As System.Windows.Forms.Button
    Friend WithEvents uiBtnRemove As System.Windows.Forms.Button
    Friend WithEvents uiBtnSave As System.Windows.Forms.Button
    Friend WithEvents uiBtnClose As System.Windows.Forms.Button
    Friend WithEvents lblCurrentDate As System.Windows.Forms.Label
    Friend WithEvents lblFuture As System.Windows.Forms.Label
    Friend WithEvents lblRowsFont As System.Windows.Forms.Label
    Friend WithEvents btnRowsFont As System.Windows.Forms.Button
    Friend WithEvents lblTextColor As System.Windows.Forms.Label
    Friend WithEvents btnTextColor As System.Windows.Forms.Button
    Friend WithEvents chkColumnsAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbFieldsSelect As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbAppearence As System.Windows.Forms.ComboBox
    Friend WithEvents lblBkgColor1 As System.Windows.Forms.Label
    Friend WithEvents btnBkgColor1 As System.Windows.Forms.Button
    Friend WithEvents cmbItemBkgStyle As System.Windows.Forms.ComboBox
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents label11 As System.Windows.Forms.Label
    Friend WithEvents lblBkgColor2 As System.Windows.Forms.Label
    Friend WithEvents btnBkgColor2 As System.Windows.Forms.Button
    Friend WithEvents lblBkgColorTop As System.Windows.Forms.Label
    Friend WithEvents TxtValue2 As System.Windows.Forms.TextBox

End Class
