Partial Class frmColorRulesGeneric
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmColorRulesGeneric))
        Me.cldStyle = New System.Windows.Forms.ColorDialog()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.uiBtnClose = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnRemove = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnAdd = New Janus.Windows.EditControls.UIButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.pnlConditionColor = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiBtnMoreOptions = New System.Windows.Forms.Button()
        Me.lblTextColor = New System.Windows.Forms.Label()
        Me.cmbFieldsSelect = New System.Windows.Forms.ComboBox()
        Me.chkColumnsAll = New System.Windows.Forms.CheckBox()
        Me.lblBkgColor1 = New System.Windows.Forms.Label()
        Me.btnRowsFont = New System.Windows.Forms.Button()
        Me.lblBkgColor2 = New System.Windows.Forms.Label()
        Me.lblRowsFont = New System.Windows.Forms.Label()
        Me.label8 = New System.Windows.Forms.Label()
        Me.btnBkgColor1 = New System.Windows.Forms.Button()
        Me.cmbItemBkgStyle = New System.Windows.Forms.ComboBox()
        Me.btnTextColor = New System.Windows.Forms.Button()
        Me.LabelStyle = New System.Windows.Forms.Label()
        Me.LabelGradient = New System.Windows.Forms.Label()
        Me.cmbAppearence = New System.Windows.Forms.ComboBox()
        Me.btnBkgColor2 = New System.Windows.Forms.Button()
        Me.pnlConditionCriteria = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.cmbConditionBoolean = New System.Windows.Forms.ComboBox()
        Me.cmbFields = New System.Windows.Forms.ComboBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.TxtValue2 = New System.Windows.Forms.TextBox()
        Me.txtDateTo = New System.Windows.Forms.TextBox()
        Me.radValue = New System.Windows.Forms.RadioButton()
        Me.radDateRange = New System.Windows.Forms.RadioButton()
        Me.lblCondition = New System.Windows.Forms.Label()
        Me.lblCurrentDate = New System.Windows.Forms.Label()
        Me.txtValue1 = New System.Windows.Forms.TextBox()
        Me.lblFuture = New System.Windows.Forms.Label()
        Me.cmbCondition = New System.Windows.Forms.ComboBox()
        Me.pnlConditionRuleName = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.jsgConditions = New Janus.Windows.GridEX.GridEX()
        Me.Panel1.SuspendLayout()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.pnlConditionColor.SuspendLayout()
        Me.pnlConditionCriteria.SuspendLayout()
        Me.pnlConditionRuleName.SuspendLayout()
        CType(Me.jsgConditions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cldStyle
        '
        Me.cldStyle.AnyColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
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
        Me.uiBtnClose.Location = New System.Drawing.Point(553, 6)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnClose.TabIndex = 3
        Me.uiBtnClose.Text = "&Close"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSave.Enabled = False
        Me.uiBtnSave.Location = New System.Drawing.Point(440, 6)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnSave.TabIndex = 2
        Me.uiBtnSave.Text = "&Save"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemove.Enabled = False
        Me.uiBtnRemove.Location = New System.Drawing.Point(118, 6)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnRemove.TabIndex = 1
        Me.uiBtnRemove.Text = "Remove"
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAdd.Location = New System.Drawing.Point(12, 6)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnAdd.TabIndex = 0
        Me.uiBtnAdd.Text = "&Add"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnSave)
        Me.Panel1.Controls.Add(Me.uiBtnAdd)
        Me.Panel1.Controls.Add(Me.uiBtnClose)
        Me.Panel1.Controls.Add(Me.uiBtnRemove)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 573)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(665, 45)
        Me.Panel1.TabIndex = 163
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.pnlConditionColor)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.pnlConditionCriteria)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.pnlConditionRuleName)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.jsgConditions)
        Me.UsrPanelUrlGallanex1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Color Rules"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(665, 573)
        Me.UsrPanelUrlGallanex1.TabIndex = 162
        '
        'pnlConditionColor
        '
        Me.pnlConditionColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlConditionColor.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlConditionColor.Controls.Add(Me.Label3)
        Me.pnlConditionColor.Controls.Add(Me.Label1)
        Me.pnlConditionColor.Controls.Add(Me.uiBtnMoreOptions)
        Me.pnlConditionColor.Controls.Add(Me.lblTextColor)
        Me.pnlConditionColor.Controls.Add(Me.cmbFieldsSelect)
        Me.pnlConditionColor.Controls.Add(Me.chkColumnsAll)
        Me.pnlConditionColor.Controls.Add(Me.lblBkgColor1)
        Me.pnlConditionColor.Controls.Add(Me.btnRowsFont)
        Me.pnlConditionColor.Controls.Add(Me.lblBkgColor2)
        Me.pnlConditionColor.Controls.Add(Me.lblRowsFont)
        Me.pnlConditionColor.Controls.Add(Me.label8)
        Me.pnlConditionColor.Controls.Add(Me.btnBkgColor1)
        Me.pnlConditionColor.Controls.Add(Me.cmbItemBkgStyle)
        Me.pnlConditionColor.Controls.Add(Me.btnTextColor)
        Me.pnlConditionColor.Controls.Add(Me.LabelStyle)
        Me.pnlConditionColor.Controls.Add(Me.LabelGradient)
        Me.pnlConditionColor.Controls.Add(Me.cmbAppearence)
        Me.pnlConditionColor.Controls.Add(Me.btnBkgColor2)
        Me.pnlConditionColor.Enabled = False
        Me.pnlConditionColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlConditionColor.Location = New System.Drawing.Point(347, 324)
        Me.pnlConditionColor.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlConditionColor.Name = "pnlConditionColor"
        Me.pnlConditionColor.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnlConditionColor.PanelHelpURL = "http://help.example/help.aspx"
        Me.pnlConditionColor.PanelShowHelp = False
        Me.pnlConditionColor.PanelShowVideo = False
        Me.pnlConditionColor.PanelTitle = "Color and Font"
        Me.pnlConditionColor.PanelTooltip = "Use this button to open the help video"
        Me.pnlConditionColor.Size = New System.Drawing.Size(302, 225)
        Me.pnlConditionColor.TabIndex = 163
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(34, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "Apply:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(33, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = "Single:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'uiBtnMoreOptions
        '
        Me.uiBtnMoreOptions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnMoreOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnMoreOptions.Location = New System.Drawing.Point(76, 134)
        Me.uiBtnMoreOptions.Name = "uiBtnMoreOptions"
        Me.uiBtnMoreOptions.Size = New System.Drawing.Size(210, 22)
        Me.uiBtnMoreOptions.TabIndex = 74
        Me.uiBtnMoreOptions.Text = "More Options"
        '
        'lblTextColor
        '
        Me.lblTextColor.BackColor = System.Drawing.Color.White
        Me.lblTextColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTextColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTextColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblTextColor.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTextColor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTextColor.Location = New System.Drawing.Point(239, 201)
        Me.lblTextColor.Name = "lblTextColor"
        Me.lblTextColor.Size = New System.Drawing.Size(30, 12)
        Me.lblTextColor.TabIndex = 73
        Me.lblTextColor.Text = "///"
        Me.lblTextColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTextColor.Visible = False
        '
        'cmbFieldsSelect
        '
        Me.cmbFieldsSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFieldsSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldsSelect.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbFieldsSelect.ItemHeight = 13
        Me.cmbFieldsSelect.Location = New System.Drawing.Point(77, 71)
        Me.cmbFieldsSelect.Name = "cmbFieldsSelect"
        Me.cmbFieldsSelect.Size = New System.Drawing.Size(208, 21)
        Me.cmbFieldsSelect.TabIndex = 0
        '
        'chkColumnsAll
        '
        Me.chkColumnsAll.Location = New System.Drawing.Point(77, 40)
        Me.chkColumnsAll.Name = "chkColumnsAll"
        Me.chkColumnsAll.Size = New System.Drawing.Size(224, 22)
        Me.chkColumnsAll.TabIndex = 8
        Me.chkColumnsAll.Text = "Color entire row or single column"
        '
        'lblBkgColor1
        '
        Me.lblBkgColor1.BackColor = System.Drawing.Color.White
        Me.lblBkgColor1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBkgColor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgColor1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgColor1.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgColor1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBkgColor1.Location = New System.Drawing.Point(155, 106)
        Me.lblBkgColor1.Name = "lblBkgColor1"
        Me.lblBkgColor1.Size = New System.Drawing.Size(126, 16)
        Me.lblBkgColor1.TabIndex = 45
        Me.lblBkgColor1.Text = "///"
        '
        'btnRowsFont
        '
        Me.btnRowsFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRowsFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRowsFont.Location = New System.Drawing.Point(17, 196)
        Me.btnRowsFont.Name = "btnRowsFont"
        Me.btnRowsFont.Size = New System.Drawing.Size(51, 20)
        Me.btnRowsFont.TabIndex = 7
        Me.btnRowsFont.Text = "Font..."
        Me.btnRowsFont.Visible = False
        '
        'lblBkgColor2
        '
        Me.lblBkgColor2.BackColor = System.Drawing.Color.White
        Me.lblBkgColor2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBkgColor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBkgColor2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBkgColor2.Font = New System.Drawing.Font("Tahoma", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBkgColor2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBkgColor2.Location = New System.Drawing.Point(239, 167)
        Me.lblBkgColor2.Name = "lblBkgColor2"
        Me.lblBkgColor2.Size = New System.Drawing.Size(30, 12)
        Me.lblBkgColor2.TabIndex = 47
        Me.lblBkgColor2.Text = "///"
        Me.lblBkgColor2.Visible = False
        '
        'lblRowsFont
        '
        Me.lblRowsFont.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRowsFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblRowsFont.Location = New System.Drawing.Point(77, 196)
        Me.lblRowsFont.Name = "lblRowsFont"
        Me.lblRowsFont.Size = New System.Drawing.Size(149, 20)
        Me.lblRowsFont.TabIndex = 5
        Me.lblRowsFont.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRowsFont.Visible = False
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.label8.Location = New System.Drawing.Point(36, 108)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(36, 13)
        Me.label8.TabIndex = 41
        Me.label8.Text = "Color:"
        Me.label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnBkgColor1
        '
        Me.btnBkgColor1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor1.Location = New System.Drawing.Point(77, 103)
        Me.btnBkgColor1.Name = "btnBkgColor1"
        Me.btnBkgColor1.Size = New System.Drawing.Size(208, 22)
        Me.btnBkgColor1.TabIndex = 1
        Me.btnBkgColor1.Text = " Select Color"
        Me.btnBkgColor1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbItemBkgStyle
        '
        Me.cmbItemBkgStyle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbItemBkgStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbItemBkgStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbItemBkgStyle.ItemHeight = 13
        Me.cmbItemBkgStyle.Location = New System.Drawing.Point(77, 165)
        Me.cmbItemBkgStyle.Name = "cmbItemBkgStyle"
        Me.cmbItemBkgStyle.Size = New System.Drawing.Size(151, 21)
        Me.cmbItemBkgStyle.TabIndex = 3
        Me.cmbItemBkgStyle.Visible = False
        '
        'btnTextColor
        '
        Me.btnTextColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTextColor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTextColor.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Bold)
        Me.btnTextColor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnTextColor.Location = New System.Drawing.Point(235, 197)
        Me.btnTextColor.Name = "btnTextColor"
        Me.btnTextColor.Size = New System.Drawing.Size(50, 20)
        Me.btnTextColor.TabIndex = 6
        Me.btnTextColor.Text = "..."
        Me.btnTextColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTextColor.Visible = False
        '
        'LabelStyle
        '
        Me.LabelStyle.AutoSize = True
        Me.LabelStyle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LabelStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.LabelStyle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelStyle.Location = New System.Drawing.Point(37, 138)
        Me.LabelStyle.Name = "LabelStyle"
        Me.LabelStyle.Size = New System.Drawing.Size(35, 13)
        Me.LabelStyle.TabIndex = 52
        Me.LabelStyle.Text = "Style:"
        Me.LabelStyle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelStyle.Visible = False
        '
        'LabelGradient
        '
        Me.LabelGradient.AutoSize = True
        Me.LabelGradient.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.LabelGradient.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.LabelGradient.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelGradient.Location = New System.Drawing.Point(20, 169)
        Me.LabelGradient.Name = "LabelGradient"
        Me.LabelGradient.Size = New System.Drawing.Size(52, 13)
        Me.LabelGradient.TabIndex = 38
        Me.LabelGradient.Text = "Gradient:"
        Me.LabelGradient.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelGradient.Visible = False
        '
        'cmbAppearence
        '
        Me.cmbAppearence.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbAppearence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAppearence.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbAppearence.ItemHeight = 13
        Me.cmbAppearence.Location = New System.Drawing.Point(77, 134)
        Me.cmbAppearence.Name = "cmbAppearence"
        Me.cmbAppearence.Size = New System.Drawing.Size(208, 21)
        Me.cmbAppearence.TabIndex = 2
        Me.cmbAppearence.Visible = False
        '
        'btnBkgColor2
        '
        Me.btnBkgColor2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBkgColor2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBkgColor2.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Bold)
        Me.btnBkgColor2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnBkgColor2.Location = New System.Drawing.Point(235, 163)
        Me.btnBkgColor2.Name = "btnBkgColor2"
        Me.btnBkgColor2.Size = New System.Drawing.Size(50, 20)
        Me.btnBkgColor2.TabIndex = 4
        Me.btnBkgColor2.Text = "..."
        Me.btnBkgColor2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBkgColor2.Visible = False
        '
        'pnlConditionCriteria
        '
        Me.pnlConditionCriteria.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlConditionCriteria.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlConditionCriteria.Controls.Add(Me.cmbConditionBoolean)
        Me.pnlConditionCriteria.Controls.Add(Me.cmbFields)
        Me.pnlConditionCriteria.Controls.Add(Me.label2)
        Me.pnlConditionCriteria.Controls.Add(Me.TxtValue2)
        Me.pnlConditionCriteria.Controls.Add(Me.txtDateTo)
        Me.pnlConditionCriteria.Controls.Add(Me.radValue)
        Me.pnlConditionCriteria.Controls.Add(Me.radDateRange)
        Me.pnlConditionCriteria.Controls.Add(Me.lblCondition)
        Me.pnlConditionCriteria.Controls.Add(Me.lblCurrentDate)
        Me.pnlConditionCriteria.Controls.Add(Me.txtValue1)
        Me.pnlConditionCriteria.Controls.Add(Me.lblFuture)
        Me.pnlConditionCriteria.Controls.Add(Me.cmbCondition)
        Me.pnlConditionCriteria.Enabled = False
        Me.pnlConditionCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlConditionCriteria.Location = New System.Drawing.Point(347, 143)
        Me.pnlConditionCriteria.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlConditionCriteria.Name = "pnlConditionCriteria"
        Me.pnlConditionCriteria.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnlConditionCriteria.PanelHelpURL = "http://help.example/help.aspx"
        Me.pnlConditionCriteria.PanelShowHelp = False
        Me.pnlConditionCriteria.PanelShowVideo = False
        Me.pnlConditionCriteria.PanelTitle = "Rule Condition"
        Me.pnlConditionCriteria.PanelTooltip = "Use this button to open the help video"
        Me.pnlConditionCriteria.Size = New System.Drawing.Size(302, 161)
        Me.pnlConditionCriteria.TabIndex = 162
        '
        'cmbConditionBoolean
        '
        Me.cmbConditionBoolean.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbConditionBoolean.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbConditionBoolean.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbConditionBoolean.ItemHeight = 13
        Me.cmbConditionBoolean.Items.AddRange(New Object() {"Is TRUE", "Is FALSE", "IsNot TRUE", "IsNot FALSE", "Is NULL", "IsNot NULL"})
        Me.cmbConditionBoolean.Location = New System.Drawing.Point(76, 67)
        Me.cmbConditionBoolean.Name = "cmbConditionBoolean"
        Me.cmbConditionBoolean.Size = New System.Drawing.Size(208, 21)
        Me.cmbConditionBoolean.TabIndex = 30
        Me.cmbConditionBoolean.Visible = False
        '
        'cmbFields
        '
        Me.cmbFields.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbFields.DisplayMember = "Text"
        Me.cmbFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFields.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbFields.ItemHeight = 13
        Me.cmbFields.Location = New System.Drawing.Point(76, 38)
        Me.cmbFields.Name = "cmbFields"
        Me.cmbFields.Size = New System.Drawing.Size(208, 21)
        Me.cmbFields.TabIndex = 0
        Me.cmbFields.ValueMember = "Value"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.label2.Location = New System.Drawing.Point(26, 42)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(46, 13)
        Me.label2.TabIndex = 13
        Me.label2.Text = "Column:"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtValue2
        '
        Me.TxtValue2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.TxtValue2.Location = New System.Drawing.Point(164, 123)
        Me.TxtValue2.Name = "TxtValue2"
        Me.TxtValue2.Size = New System.Drawing.Size(120, 21)
        Me.TxtValue2.TabIndex = 4
        Me.TxtValue2.Visible = False
        '
        'txtDateTo
        '
        Me.txtDateTo.Location = New System.Drawing.Point(141, 97)
        Me.txtDateTo.MaxLength = 3
        Me.txtDateTo.Name = "txtDateTo"
        Me.txtDateTo.Size = New System.Drawing.Size(28, 21)
        Me.txtDateTo.TabIndex = 2
        '
        'radValue
        '
        Me.radValue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radValue.Location = New System.Drawing.Point(17, 122)
        Me.radValue.Name = "radValue"
        Me.radValue.Size = New System.Drawing.Size(52, 24)
        Me.radValue.TabIndex = 28
        Me.radValue.Text = "Value"
        '
        'radDateRange
        '
        Me.radDateRange.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radDateRange.Location = New System.Drawing.Point(17, 98)
        Me.radDateRange.Name = "radDateRange"
        Me.radDateRange.Size = New System.Drawing.Size(58, 24)
        Me.radDateRange.TabIndex = 5
        Me.radDateRange.Text = "Date"
        '
        'lblCondition
        '
        Me.lblCondition.AutoSize = True
        Me.lblCondition.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCondition.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblCondition.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCondition.Location = New System.Drawing.Point(5, 71)
        Me.lblCondition.Name = "lblCondition"
        Me.lblCondition.Size = New System.Drawing.Size(67, 13)
        Me.lblCondition.TabIndex = 14
        Me.lblCondition.Text = "Comparison:"
        Me.lblCondition.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCurrentDate
        '
        Me.lblCurrentDate.AutoSize = True
        Me.lblCurrentDate.Enabled = False
        Me.lblCurrentDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCurrentDate.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblCurrentDate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCurrentDate.Location = New System.Drawing.Point(80, 103)
        Me.lblCurrentDate.Name = "lblCurrentDate"
        Me.lblCurrentDate.Size = New System.Drawing.Size(59, 13)
        Me.lblCurrentDate.TabIndex = 2
        Me.lblCurrentDate.Text = "Today plus"
        '
        'txtValue1
        '
        Me.txtValue1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtValue1.Location = New System.Drawing.Point(76, 123)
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
        Me.lblFuture.Location = New System.Drawing.Point(173, 103)
        Me.lblFuture.Name = "lblFuture"
        Me.lblFuture.Size = New System.Drawing.Size(34, 13)
        Me.lblFuture.TabIndex = 3
        Me.lblFuture.Text = "days."
        '
        'cmbCondition
        '
        Me.cmbCondition.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCondition.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbCondition.ItemHeight = 13
        Me.cmbCondition.Location = New System.Drawing.Point(77, 67)
        Me.cmbCondition.Name = "cmbCondition"
        Me.cmbCondition.Size = New System.Drawing.Size(207, 21)
        Me.cmbCondition.TabIndex = 1
        '
        'pnlConditionRuleName
        '
        Me.pnlConditionRuleName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlConditionRuleName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlConditionRuleName.Controls.Add(Me.Label4)
        Me.pnlConditionRuleName.Controls.Add(Me.txtName)
        Me.pnlConditionRuleName.Enabled = False
        Me.pnlConditionRuleName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlConditionRuleName.Location = New System.Drawing.Point(347, 48)
        Me.pnlConditionRuleName.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlConditionRuleName.Name = "pnlConditionRuleName"
        Me.pnlConditionRuleName.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.pnlConditionRuleName.PanelHelpURL = "http://help.example/help.aspx"
        Me.pnlConditionRuleName.PanelShowHelp = False
        Me.pnlConditionRuleName.PanelShowVideo = False
        Me.pnlConditionRuleName.PanelTitle = "Rule Name"
        Me.pnlConditionRuleName.PanelTooltip = "Use this button to open the help video"
        Me.pnlConditionRuleName.Size = New System.Drawing.Size(302, 75)
        Me.pnlConditionRuleName.TabIndex = 161
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(34, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "Name:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtName.Location = New System.Drawing.Point(76, 40)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(208, 21)
        Me.txtName.TabIndex = 0
        '
        'jsgConditions
        '
        Me.jsgConditions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.jsgConditions.ColumnAutoResize = True
        Me.jsgConditions.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.jsgConditions.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.jsgConditions.Cursor = System.Windows.Forms.Cursors.Default
        GridEXLayout1.LayoutString = resources.GetString("jsgConditions_DesignTimeLayout.LayoutString")
        Me.jsgConditions.DesignTimeLayout = GridEXLayout1
        Me.jsgConditions.GroupByBoxVisible = False
        Me.jsgConditions.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.jsgConditions.Location = New System.Drawing.Point(20, 48)
        Me.jsgConditions.Name = "jsgConditions"
        Me.jsgConditions.Size = New System.Drawing.Size(306, 501)
        Me.jsgConditions.TabIndex = 4
        '
        'frmColorRulesGeneric
        '
        Me.AcceptButton = Me.uiBtnAdd
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.uiBtnClose
        Me.ClientSize = New System.Drawing.Size(665, 618)
        Me.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmColorRulesGeneric"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Color Rules"
        Me.Panel1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.pnlConditionColor.ResumeLayout(False)
        Me.pnlConditionColor.PerformLayout()
        Me.pnlConditionCriteria.ResumeLayout(False)
        Me.pnlConditionCriteria.PerformLayout()
        Me.pnlConditionRuleName.ResumeLayout(False)
        Me.pnlConditionRuleName.PerformLayout()
        CType(Me.jsgConditions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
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
    Friend WithEvents uiBtnAdd As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnRemove As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnClose As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblCurrentDate As System.Windows.Forms.Label
    Friend WithEvents lblFuture As System.Windows.Forms.Label
    Friend WithEvents lblRowsFont As System.Windows.Forms.Label
    Friend WithEvents btnRowsFont As System.Windows.Forms.Button
    Friend WithEvents lblTextColor As System.Windows.Forms.Label
    Friend WithEvents btnTextColor As System.Windows.Forms.Button
    Friend WithEvents chkColumnsAll As System.Windows.Forms.CheckBox
    Friend WithEvents cmbFieldsSelect As System.Windows.Forms.ComboBox
    Friend WithEvents LabelStyle As System.Windows.Forms.Label
    Friend WithEvents cmbAppearence As System.Windows.Forms.ComboBox
    Friend WithEvents lblBkgColor1 As System.Windows.Forms.Label
    Friend WithEvents btnBkgColor1 As System.Windows.Forms.Button
    Friend WithEvents cmbItemBkgStyle As System.Windows.Forms.ComboBox
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents LabelGradient As System.Windows.Forms.Label
    Friend WithEvents lblBkgColor2 As System.Windows.Forms.Label
    Friend WithEvents btnBkgColor2 As System.Windows.Forms.Button
    Friend WithEvents TxtValue2 As System.Windows.Forms.TextBox
    Friend WithEvents cmbConditionBoolean As System.Windows.Forms.ComboBox
    Friend WithEvents pnlConditionRuleName As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents pnlConditionCriteria As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents uiBtnMoreOptions As System.Windows.Forms.Button
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlConditionColor As Gallanex.Common.Classes.usrPanelUrlGallanex
End Class
