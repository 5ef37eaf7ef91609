Partial Class frmRulesTLP
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim jsgConditions_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRulesTLP))
        Me.cldStyle = New System.Windows.Forms.ColorDialog()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.jsgConditions = New Janus.Windows.GridEX.GridEX()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.uiBtnClose = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnRemove = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnAdd = New Janus.Windows.EditControls.UIButton()
        Me.lblBkgColorTop = New System.Windows.Forms.Label()
        Me.lblBkgColor2 = New System.Windows.Forms.Label()
        Me.label8 = New System.Windows.Forms.Label()
        Me.btnBkgColor2 = New System.Windows.Forms.Button()
        Me.cmbItemBkgStyle = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.label11 = New System.Windows.Forms.Label()
        Me.cmbAppearence = New System.Windows.Forms.ComboBox()
        Me.btnTextColor = New System.Windows.Forms.Button()
        Me.btnBkgColor1 = New System.Windows.Forms.Button()
        Me.lblRowsFont = New System.Windows.Forms.Label()
        Me.cmbFieldsSelect = New System.Windows.Forms.ComboBox()
        Me.btnRowsFont = New System.Windows.Forms.Button()
        Me.lblBkgColor1 = New System.Windows.Forms.Label()
        Me.chkColumnsAll = New DevExpress.XtraEditors.CheckEdit()
        Me.lblTextColor = New System.Windows.Forms.Label()
        Me.txtDateTo = New System.Windows.Forms.TextBox()
        Me.radDateRange = New System.Windows.Forms.RadioButton()
        Me.lblCondition = New System.Windows.Forms.Label()
        Me.txtValue1 = New System.Windows.Forms.TextBox()
        Me.cmbCondition = New System.Windows.Forms.ComboBox()
        Me.lblFuture = New System.Windows.Forms.Label()
        Me.lblCurrentDate = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.radValue = New System.Windows.Forms.RadioButton()
        Me.TxtValue2 = New System.Windows.Forms.TextBox()
        Me.cmbFields = New System.Windows.Forms.ComboBox()
        Me.cmbConditionBoolean = New System.Windows.Forms.ComboBox()
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.groupConditionColor = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.groupConditionCriteria = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.groupConditionRuleName = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.jsgConditions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkColumnsAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.groupConditionColor.SuspendLayout()
        Me.groupConditionCriteria.SuspendLayout()
        Me.groupConditionRuleName.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cldStyle
        '
        Me.cldStyle.AnyColor = True
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtName.Location = New System.Drawing.Point(18, 41)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(224, 21)
        Me.txtName.TabIndex = 0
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
        Me.jsgConditions.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.jsgConditions.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.jsgConditions.Cursor = System.Windows.Forms.Cursors.Default
        jsgConditions_DesignTimeLayout.LayoutString = resources.GetString("jsgConditions_DesignTimeLayout.LayoutString")
        Me.jsgConditions.DesignTimeLayout = jsgConditions_DesignTimeLayout
        Me.jsgConditions.GroupByBoxVisible = False
        Me.jsgConditions.Location = New System.Drawing.Point(20, 52)
        Me.jsgConditions.Name = "jsgConditions"
        Me.jsgConditions.Size = New System.Drawing.Size(278, 489)
        Me.jsgConditions.TabIndex = 4
        '
        'FontDialog1
        '
        Me.FontDialog1.AllowVerticalFonts = False
        Me.FontDialog1.FontMustExist = True
        Me.FontDialog1.ShowColor = True
        '
        'uiBtnClose
        '
        Me.uiBtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnClose.Location = New System.Drawing.Point(539, 10)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(100, 32)
        Me.uiBtnClose.TabIndex = 3
        Me.uiBtnClose.Text = "&Close"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSave.Location = New System.Drawing.Point(433, 10)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(100, 32)
        Me.uiBtnSave.TabIndex = 2
        Me.uiBtnSave.Text = "&Save"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemove.Location = New System.Drawing.Point(127, 10)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(100, 32)
        Me.uiBtnRemove.TabIndex = 1
        Me.uiBtnRemove.Text = "Remove"
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAdd.Location = New System.Drawing.Point(21, 10)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(100, 32)
        Me.uiBtnAdd.TabIndex = 0
        Me.uiBtnAdd.Text = "&Add"
        '
        'lblBkgColorTop
        '
        Me.lblBkgColorTop.BackColor = System.Drawing.Color.White
        Me.lblBkgColorTop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgColorTop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgColorTop.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgColorTop.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblBkgColorTop.Location = New System.Drawing.Point(255, 42)
        Me.lblBkgColorTop.Name = "lblBkgColorTop"
        Me.lblBkgColorTop.Size = New System.Drawing.Size(40, 22)
        Me.lblBkgColorTop.TabIndex = 77
        Me.lblBkgColorTop.Text = "///"
        '
        'lblBkgColor2
        '
        Me.lblBkgColor2.BackColor = System.Drawing.Color.White
        Me.lblBkgColor2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBkgColor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgColor2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgColor2.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgColor2.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblBkgColor2.Location = New System.Drawing.Point(237, 153)
        Me.lblBkgColor2.Name = "lblBkgColor2"
        Me.lblBkgColor2.Size = New System.Drawing.Size(27, 13)
        Me.lblBkgColor2.TabIndex = 47
        Me.lblBkgColor2.Text = "///"
        '
        'label8
        '
        Me.label8.BackColor = System.Drawing.Color.Transparent
        Me.label8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.label8.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.label8.Location = New System.Drawing.Point(54, 87)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(40, 17)
        Me.label8.TabIndex = 41
        Me.label8.Text = "Color:"
        '
        'btnBkgColor2
        '
        Me.btnBkgColor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor2.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Bold)
        Me.btnBkgColor2.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.btnBkgColor2.Location = New System.Drawing.Point(231, 148)
        Me.btnBkgColor2.Name = "btnBkgColor2"
        Me.btnBkgColor2.Size = New System.Drawing.Size(47, 23)
        Me.btnBkgColor2.TabIndex = 4
        Me.btnBkgColor2.Text = "..."
        Me.btnBkgColor2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbItemBkgStyle
        '
        Me.cmbItemBkgStyle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbItemBkgStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbItemBkgStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbItemBkgStyle.ItemHeight = 13
        Me.cmbItemBkgStyle.Location = New System.Drawing.Point(95, 148)
        Me.cmbItemBkgStyle.Name = "cmbItemBkgStyle"
        Me.cmbItemBkgStyle.Size = New System.Drawing.Size(130, 21)
        Me.cmbItemBkgStyle.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.Label10.Location = New System.Drawing.Point(55, 121)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 13)
        Me.Label10.TabIndex = 52
        Me.Label10.Text = "Style:"
        '
        'label11
        '
        Me.label11.AutoSize = True
        Me.label11.BackColor = System.Drawing.Color.Transparent
        Me.label11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label11.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.label11.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.label11.Location = New System.Drawing.Point(40, 153)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(52, 13)
        Me.label11.TabIndex = 38
        Me.label11.Text = "Gradient:"
        '
        'cmbAppearence
        '
        Me.cmbAppearence.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAppearence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAppearence.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbAppearence.ItemHeight = 13
        Me.cmbAppearence.Location = New System.Drawing.Point(95, 115)
        Me.cmbAppearence.Name = "cmbAppearence"
        Me.cmbAppearence.Size = New System.Drawing.Size(183, 21)
        Me.cmbAppearence.TabIndex = 2
        '
        'btnTextColor
        '
        Me.btnTextColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTextColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTextColor.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Bold)
        Me.btnTextColor.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.btnTextColor.Location = New System.Drawing.Point(232, 181)
        Me.btnTextColor.Name = "btnTextColor"
        Me.btnTextColor.Size = New System.Drawing.Size(47, 24)
        Me.btnTextColor.TabIndex = 6
        Me.btnTextColor.Text = "..."
        Me.btnTextColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnBkgColor1
        '
        Me.btnBkgColor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor1.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.btnBkgColor1.Location = New System.Drawing.Point(95, 82)
        Me.btnBkgColor1.Name = "btnBkgColor1"
        Me.btnBkgColor1.Size = New System.Drawing.Size(183, 27)
        Me.btnBkgColor1.TabIndex = 1
        Me.btnBkgColor1.Text = " Select Color"
        Me.btnBkgColor1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRowsFont
        '
        Me.lblRowsFont.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRowsFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblRowsFont.Location = New System.Drawing.Point(95, 181)
        Me.lblRowsFont.Name = "lblRowsFont"
        Me.lblRowsFont.Size = New System.Drawing.Size(127, 21)
        Me.lblRowsFont.TabIndex = 5
        Me.lblRowsFont.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbFieldsSelect
        '
        Me.cmbFieldsSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFieldsSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldsSelect.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbFieldsSelect.ItemHeight = 13
        Me.cmbFieldsSelect.Location = New System.Drawing.Point(96, 51)
        Me.cmbFieldsSelect.Name = "cmbFieldsSelect"
        Me.cmbFieldsSelect.Size = New System.Drawing.Size(183, 21)
        Me.cmbFieldsSelect.TabIndex = 0
        '
        'btnRowsFont
        '
        Me.btnRowsFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRowsFont.Location = New System.Drawing.Point(39, 182)
        Me.btnRowsFont.Name = "btnRowsFont"
        Me.btnRowsFont.Size = New System.Drawing.Size(48, 24)
        Me.btnRowsFont.TabIndex = 7
        Me.btnRowsFont.Text = "Font..."
        '
        'lblBkgColor1
        '
        Me.lblBkgColor1.BackColor = System.Drawing.Color.White
        Me.lblBkgColor1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBkgColor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgColor1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgColor1.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgColor1.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblBkgColor1.Location = New System.Drawing.Point(170, 87)
        Me.lblBkgColor1.Name = "lblBkgColor1"
        Me.lblBkgColor1.Size = New System.Drawing.Size(104, 15)
        Me.lblBkgColor1.TabIndex = 45
        Me.lblBkgColor1.Text = "///"
        '
        'chkColumnsAll
        '
        Me.chkColumnsAll.Location = New System.Drawing.Point(9, 53)
        Me.chkColumnsAll.Name = "chkColumnsAll"
        Me.chkColumnsAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkColumnsAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkColumnsAll.Properties.Caption = "All Columns"
        Me.chkColumnsAll.Size = New System.Drawing.Size(117, 19)
        Me.chkColumnsAll.TabIndex = 8
        '
        'lblTextColor
        '
        Me.lblTextColor.BackColor = System.Drawing.Color.White
        Me.lblTextColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTextColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTextColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblTextColor.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTextColor.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblTextColor.Location = New System.Drawing.Point(238, 187)
        Me.lblTextColor.Name = "lblTextColor"
        Me.lblTextColor.Size = New System.Drawing.Size(27, 13)
        Me.lblTextColor.TabIndex = 73
        Me.lblTextColor.Text = "///"
        Me.lblTextColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDateTo
        '
        Me.txtDateTo.Location = New System.Drawing.Point(160, 103)
        Me.txtDateTo.MaxLength = 3
        Me.txtDateTo.Name = "txtDateTo"
        Me.txtDateTo.Size = New System.Drawing.Size(36, 21)
        Me.txtDateTo.TabIndex = 2
        '
        'radDateRange
        '
        Me.radDateRange.BackColor = System.Drawing.Color.Transparent
        Me.radDateRange.Location = New System.Drawing.Point(21, 103)
        Me.radDateRange.Name = "radDateRange"
        Me.radDateRange.Size = New System.Drawing.Size(71, 26)
        Me.radDateRange.TabIndex = 5
        Me.radDateRange.Text = "Date"
        Me.radDateRange.UseVisualStyleBackColor = False
        '
        'lblCondition
        '
        Me.lblCondition.AutoSize = True
        Me.lblCondition.BackColor = System.Drawing.Color.Transparent
        Me.lblCondition.Enabled = False
        Me.lblCondition.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCondition.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblCondition.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblCondition.Location = New System.Drawing.Point(24, 76)
        Me.lblCondition.Name = "lblCondition"
        Me.lblCondition.Size = New System.Drawing.Size(67, 13)
        Me.lblCondition.TabIndex = 14
        Me.lblCondition.Text = "Comparison:"
        '
        'txtValue1
        '
        Me.txtValue1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtValue1.Location = New System.Drawing.Point(96, 135)
        Me.txtValue1.Name = "txtValue1"
        Me.txtValue1.Size = New System.Drawing.Size(202, 21)
        Me.txtValue1.TabIndex = 3
        '
        'cmbCondition
        '
        Me.cmbCondition.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCondition.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbCondition.ItemHeight = 13
        Me.cmbCondition.Location = New System.Drawing.Point(96, 72)
        Me.cmbCondition.Name = "cmbCondition"
        Me.cmbCondition.Size = New System.Drawing.Size(199, 21)
        Me.cmbCondition.TabIndex = 1
        '
        'lblFuture
        '
        Me.lblFuture.AutoSize = True
        Me.lblFuture.BackColor = System.Drawing.Color.Transparent
        Me.lblFuture.Enabled = False
        Me.lblFuture.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblFuture.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblFuture.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblFuture.Location = New System.Drawing.Point(195, 110)
        Me.lblFuture.Name = "lblFuture"
        Me.lblFuture.Size = New System.Drawing.Size(34, 13)
        Me.lblFuture.TabIndex = 3
        Me.lblFuture.Text = "days."
        '
        'lblCurrentDate
        '
        Me.lblCurrentDate.AutoSize = True
        Me.lblCurrentDate.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentDate.Enabled = False
        Me.lblCurrentDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCurrentDate.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblCurrentDate.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.lblCurrentDate.Location = New System.Drawing.Point(96, 110)
        Me.lblCurrentDate.Name = "lblCurrentDate"
        Me.lblCurrentDate.Size = New System.Drawing.Size(59, 13)
        Me.lblCurrentDate.TabIndex = 2
        Me.lblCurrentDate.Text = "Today plus"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.BackColor = System.Drawing.Color.Transparent
        Me.label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.label2.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.label2.Location = New System.Drawing.Point(45, 45)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(46, 13)
        Me.label2.TabIndex = 13
        Me.label2.Text = "Column:"
        '
        'radValue
        '
        Me.radValue.BackColor = System.Drawing.Color.Transparent
        Me.radValue.Location = New System.Drawing.Point(21, 132)
        Me.radValue.Name = "radValue"
        Me.radValue.Size = New System.Drawing.Size(79, 26)
        Me.radValue.TabIndex = 28
        Me.radValue.Text = "Value(s)"
        Me.radValue.UseVisualStyleBackColor = False
        '
        'TxtValue2
        '
        Me.TxtValue2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.TxtValue2.Location = New System.Drawing.Point(176, 135)
        Me.TxtValue2.Name = "TxtValue2"
        Me.TxtValue2.Size = New System.Drawing.Size(122, 21)
        Me.TxtValue2.TabIndex = 4
        Me.TxtValue2.Visible = False
        '
        'cmbFields
        '
        Me.cmbFields.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFields.DisplayMember = "Text"
        Me.cmbFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFields.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbFields.ItemHeight = 13
        Me.cmbFields.Location = New System.Drawing.Point(96, 41)
        Me.cmbFields.Name = "cmbFields"
        Me.cmbFields.Size = New System.Drawing.Size(199, 21)
        Me.cmbFields.TabIndex = 0
        Me.cmbFields.ValueMember = "Value"
        '
        'cmbConditionBoolean
        '
        Me.cmbConditionBoolean.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbConditionBoolean.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbConditionBoolean.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbConditionBoolean.ItemHeight = 13
        Me.cmbConditionBoolean.Items.AddRange(New Object() {"Is TRUE", "Is FALSE", "IsNot TRUE", "IsNot FALSE", "Is NULL", "IsNot NULL"})
        Me.cmbConditionBoolean.Location = New System.Drawing.Point(96, 72)
        Me.cmbConditionBoolean.Name = "cmbConditionBoolean"
        Me.cmbConditionBoolean.Size = New System.Drawing.Size(199, 21)
        Me.cmbConditionBoolean.TabIndex = 29
        Me.cmbConditionBoolean.Visible = False
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex1.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.groupConditionColor)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.groupConditionCriteria)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.groupConditionRuleName)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.jsgConditions)
        Me.UsrPanelUrlGallanex1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelHotTrack = False
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Color Rules"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(659, 618)
        Me.UsrPanelUrlGallanex1.TabIndex = 165
        '
        'groupConditionColor
        '
        Me.groupConditionColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupConditionColor.BackColor = System.Drawing.Color.WhiteSmoke
        Me.groupConditionColor.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionColor.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionColor.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionColor.Controls.Add(Me.lblBkgColor2)
        Me.groupConditionColor.Controls.Add(Me.lblTextColor)
        Me.groupConditionColor.Controls.Add(Me.cmbFieldsSelect)
        Me.groupConditionColor.Controls.Add(Me.chkColumnsAll)
        Me.groupConditionColor.Controls.Add(Me.label8)
        Me.groupConditionColor.Controls.Add(Me.lblBkgColor1)
        Me.groupConditionColor.Controls.Add(Me.btnBkgColor2)
        Me.groupConditionColor.Controls.Add(Me.btnRowsFont)
        Me.groupConditionColor.Controls.Add(Me.cmbItemBkgStyle)
        Me.groupConditionColor.Controls.Add(Me.Label10)
        Me.groupConditionColor.Controls.Add(Me.lblRowsFont)
        Me.groupConditionColor.Controls.Add(Me.label11)
        Me.groupConditionColor.Controls.Add(Me.btnBkgColor1)
        Me.groupConditionColor.Controls.Add(Me.cmbAppearence)
        Me.groupConditionColor.Controls.Add(Me.btnTextColor)
        Me.groupConditionColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupConditionColor.Location = New System.Drawing.Point(317, 347)
        Me.groupConditionColor.Margin = New System.Windows.Forms.Padding(0)
        Me.groupConditionColor.Name = "groupConditionColor"
        Me.groupConditionColor.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.groupConditionColor.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.groupConditionColor.PanelHotTrack = False
        Me.groupConditionColor.PanelShowHelp = False
        Me.groupConditionColor.PanelShowVideo = False
        Me.groupConditionColor.PanelTitle = "Color and Font"
        Me.groupConditionColor.PanelTooltip = "Use this button to open the help video"
        Me.groupConditionColor.Size = New System.Drawing.Size(321, 242)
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
        Me.groupConditionCriteria.Controls.Add(Me.label2)
        Me.groupConditionCriteria.Controls.Add(Me.lblCondition)
        Me.groupConditionCriteria.Controls.Add(Me.lblCurrentDate)
        Me.groupConditionCriteria.Controls.Add(Me.txtValue1)
        Me.groupConditionCriteria.Controls.Add(Me.lblFuture)
        Me.groupConditionCriteria.Controls.Add(Me.cmbCondition)
        Me.groupConditionCriteria.Controls.Add(Me.radValue)
        Me.groupConditionCriteria.Controls.Add(Me.radDateRange)
        Me.groupConditionCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupConditionCriteria.Location = New System.Drawing.Point(317, 152)
        Me.groupConditionCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.groupConditionCriteria.Name = "groupConditionCriteria"
        Me.groupConditionCriteria.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.groupConditionCriteria.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.groupConditionCriteria.PanelHotTrack = False
        Me.groupConditionCriteria.PanelShowHelp = False
        Me.groupConditionCriteria.PanelShowVideo = False
        Me.groupConditionCriteria.PanelTitle = "Rule Condition"
        Me.groupConditionCriteria.PanelTooltip = "Use this button to open the help video"
        Me.groupConditionCriteria.Size = New System.Drawing.Size(321, 173)
        Me.groupConditionCriteria.TabIndex = 162
        '
        'groupConditionRuleName
        '
        Me.groupConditionRuleName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupConditionRuleName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.groupConditionRuleName.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionRuleName.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionRuleName.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.groupConditionRuleName.Controls.Add(Me.txtName)
        Me.groupConditionRuleName.Controls.Add(Me.lblBkgColorTop)
        Me.groupConditionRuleName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupConditionRuleName.Location = New System.Drawing.Point(317, 52)
        Me.groupConditionRuleName.Margin = New System.Windows.Forms.Padding(0)
        Me.groupConditionRuleName.Name = "groupConditionRuleName"
        Me.groupConditionRuleName.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.groupConditionRuleName.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.groupConditionRuleName.PanelHotTrack = False
        Me.groupConditionRuleName.PanelShowHelp = False
        Me.groupConditionRuleName.PanelShowVideo = False
        Me.groupConditionRuleName.PanelTitle = "Rule Name"
        Me.groupConditionRuleName.PanelTooltip = "Use this button to open the help video"
        Me.groupConditionRuleName.Size = New System.Drawing.Size(321, 80)
        Me.groupConditionRuleName.TabIndex = 161
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnClose)
        Me.Panel1.Controls.Add(Me.uiBtnSave)
        Me.Panel1.Controls.Add(Me.uiBtnRemove)
        Me.Panel1.Controls.Add(Me.uiBtnAdd)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 564)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(659, 54)
        Me.Panel1.TabIndex = 166
        '
        'frmRulesTLP
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(659, 618)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRulesTLP"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Color Rules"
        CType(Me.jsgConditions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkColumnsAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.groupConditionColor.ResumeLayout(False)
        Me.groupConditionColor.PerformLayout()
        Me.groupConditionCriteria.ResumeLayout(False)
        Me.groupConditionCriteria.PerformLayout()
        Me.groupConditionRuleName.ResumeLayout(False)
        Me.groupConditionRuleName.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents cldStyle As System.Windows.Forms.ColorDialog
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents jsgConditions As Janus.Windows.GridEX.GridEX
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TabAppearence As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents uiBtnAdd As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnRemove As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnClose As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblBkgColorTop As System.Windows.Forms.Label
    Friend WithEvents lblBkgColor2 As System.Windows.Forms.Label
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents btnBkgColor2 As System.Windows.Forms.Button
    Friend WithEvents cmbItemBkgStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents label11 As System.Windows.Forms.Label
    Friend WithEvents cmbAppearence As System.Windows.Forms.ComboBox
    Friend WithEvents btnTextColor As System.Windows.Forms.Button
    Friend WithEvents btnBkgColor1 As System.Windows.Forms.Button
    Friend WithEvents lblRowsFont As System.Windows.Forms.Label
    Friend WithEvents cmbFieldsSelect As System.Windows.Forms.ComboBox
    Friend WithEvents btnRowsFont As System.Windows.Forms.Button
    Friend WithEvents lblBkgColor1 As System.Windows.Forms.Label
    Friend WithEvents chkColumnsAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblTextColor As System.Windows.Forms.Label
    Friend WithEvents txtDateTo As System.Windows.Forms.TextBox
    Friend WithEvents radDateRange As System.Windows.Forms.RadioButton
    Friend WithEvents lblCondition As System.Windows.Forms.Label
    Friend WithEvents txtValue1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbCondition As System.Windows.Forms.ComboBox
    Friend WithEvents lblFuture As System.Windows.Forms.Label
    Friend WithEvents lblCurrentDate As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents radValue As System.Windows.Forms.RadioButton
    Friend WithEvents TxtValue2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbFields As System.Windows.Forms.ComboBox
    Friend WithEvents cmbConditionBoolean As System.Windows.Forms.ComboBox
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents groupConditionColor As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents groupConditionCriteria As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents groupConditionRuleName As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
