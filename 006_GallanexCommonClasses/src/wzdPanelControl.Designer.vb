<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdPanelControl
    Inherits CustomControls.FormGallanex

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
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboStyle = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnFontHeader = New DevExpress.XtraEditors.SimpleButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtheadertext = New System.Windows.Forms.TextBox
        Me.edtHeaderColor = New DevExpress.XtraEditors.ColorPickEdit
        Me.edtBackColor = New DevExpress.XtraEditors.ColorPickEdit
        Me.numCornerDiameter = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkSHowHeader = New DevExpress.XtraEditors.CheckEdit
        Me.cboAlignmentHeader = New DevExpress.XtraEditors.ComboBoxEdit
        Me.CheckBox1 = New DevExpress.XtraEditors.CheckEdit
        Me.Label5 = New System.Windows.Forms.Label
        Me.numBorderWidth = New System.Windows.Forms.NumericUpDown
        Me.cboAlignmentFooter = New DevExpress.XtraEditors.ComboBoxEdit
        Me.edtFooterColor = New DevExpress.XtraEditors.ColorPickEdit
        Me.Label14 = New System.Windows.Forms.Label
        Me.btnFontFooter = New DevExpress.XtraEditors.SimpleButton
        Me.txtfootertext = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.edtBorderColor = New DevExpress.XtraEditors.ColorPickEdit
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkSHowFooter = New DevExpress.XtraEditors.CheckEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.PanelGallanex1 = New Gallanex.Common.Classes.CustomControls.PanelGallanex
        Me.btnDockNone = New DevExpress.XtraEditors.SimpleButton
        Me.btnDockFill = New DevExpress.XtraEditors.SimpleButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnDockRight = New DevExpress.XtraEditors.SimpleButton
        Me.btnDockLeft = New DevExpress.XtraEditors.SimpleButton
        Me.btnDockBottom = New DevExpress.XtraEditors.SimpleButton
        Me.btnDockTop = New DevExpress.XtraEditors.SimpleButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.cboStyle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtHeaderColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtBackColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCornerDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSHowHeader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAlignmentHeader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckBox1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBorderWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAlignmentFooter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtFooterColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtBorderColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSHowFooter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHeader.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.CheckBox1)
        Me.pnlBottonMaster.Controls.Add(Me.numCornerDiameter)
        Me.pnlBottonMaster.Controls.Add(Me.Label1)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 460)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(772, 65)
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(531, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(110, 36)
        Me.uiBtnOK.TabIndex = 193
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(647, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(110, 36)
        Me.uiBtnCancel.TabIndex = 192
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(26, 136)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 212
        Me.Label7.Text = "Style:"
        '
        'cboStyle
        '
        Me.cboStyle.Location = New System.Drawing.Point(118, 133)
        Me.cboStyle.Name = "cboStyle"
        Me.cboStyle.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStyle.Properties.Appearance.Options.UseFont = True
        Me.cboStyle.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStyle.Properties.Items.AddRange(New Object() {"Classic", "Colorfull", "Rounded"})
        Me.cboStyle.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboStyle.Size = New System.Drawing.Size(153, 22)
        Me.cboStyle.TabIndex = 202
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 13)
        Me.Label6.TabIndex = 211
        Me.Label6.Text = "Font / Position:"
        '
        'btnFontHeader
        '
        Me.btnFontHeader.Location = New System.Drawing.Point(102, 31)
        Me.btnFontHeader.Name = "btnFontHeader"
        Me.btnFontHeader.Size = New System.Drawing.Size(82, 20)
        Me.btnFontHeader.TabIndex = 203
        Me.btnFontHeader.Text = "Font"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(26, 163)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 210
        Me.Label3.Text = "Fill Color:"
        '
        'txtheadertext
        '
        Me.txtheadertext.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtheadertext.Location = New System.Drawing.Point(102, 7)
        Me.txtheadertext.Name = "txtheadertext"
        Me.txtheadertext.Size = New System.Drawing.Size(152, 21)
        Me.txtheadertext.TabIndex = 204
        '
        'edtHeaderColor
        '
        Me.edtHeaderColor.EditValue = System.Drawing.Color.Empty
        Me.edtHeaderColor.Location = New System.Drawing.Point(102, 54)
        Me.edtHeaderColor.Name = "edtHeaderColor"
        Me.edtHeaderColor.Properties.AutoHeight = False
        Me.edtHeaderColor.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.edtHeaderColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtHeaderColor.Size = New System.Drawing.Size(153, 20)
        Me.edtHeaderColor.TabIndex = 205
        '
        'edtBackColor
        '
        Me.edtBackColor.EditValue = System.Drawing.Color.Empty
        Me.edtBackColor.Location = New System.Drawing.Point(118, 160)
        Me.edtBackColor.Name = "edtBackColor"
        Me.edtBackColor.Properties.AutoHeight = False
        Me.edtBackColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtBackColor.Size = New System.Drawing.Size(153, 23)
        Me.edtBackColor.TabIndex = 207
        '
        'numCornerDiameter
        '
        Me.numCornerDiameter.Location = New System.Drawing.Point(359, 27)
        Me.numCornerDiameter.Name = "numCornerDiameter"
        Me.numCornerDiameter.Size = New System.Drawing.Size(39, 21)
        Me.numCornerDiameter.TabIndex = 215
        Me.numCornerDiameter.Value = New Decimal(New Integer() {12, 0, 0, 0})
        Me.numCornerDiameter.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(252, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 216
        Me.Label1.Text = "Corner Diameter:"
        Me.Label1.Visible = False
        '
        'chkSHowHeader
        '
        Me.chkSHowHeader.Location = New System.Drawing.Point(3, 9)
        Me.chkSHowHeader.Name = "chkSHowHeader"
        Me.chkSHowHeader.Properties.Caption = "Show Header:"
        Me.chkSHowHeader.Size = New System.Drawing.Size(90, 20)
        Me.chkSHowHeader.TabIndex = 218
        Me.chkSHowHeader.Tag = ""
        '
        'cboAlignmentHeader
        '
        Me.cboAlignmentHeader.Location = New System.Drawing.Point(191, 31)
        Me.cboAlignmentHeader.Name = "cboAlignmentHeader"
        Me.cboAlignmentHeader.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Minus)})
        Me.cboAlignmentHeader.Properties.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.cboAlignmentHeader.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboAlignmentHeader.Size = New System.Drawing.Size(64, 20)
        Me.cboAlignmentHeader.TabIndex = 221
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(58, 24)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Properties.Caption = "Show Clear Button"
        Me.CheckBox1.Size = New System.Drawing.Size(115, 20)
        Me.CheckBox1.TabIndex = 222
        Me.CheckBox1.Tag = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(192, 195)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 225
        Me.Label5.Text = "Width:"
        '
        'numBorderWidth
        '
        Me.numBorderWidth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.numBorderWidth.Location = New System.Drawing.Point(232, 190)
        Me.numBorderWidth.Name = "numBorderWidth"
        Me.numBorderWidth.Size = New System.Drawing.Size(39, 21)
        Me.numBorderWidth.TabIndex = 224
        Me.numBorderWidth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cboAlignmentFooter
        '
        Me.cboAlignmentFooter.Location = New System.Drawing.Point(191, 34)
        Me.cboAlignmentFooter.Name = "cboAlignmentFooter"
        Me.cboAlignmentFooter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis)})
        Me.cboAlignmentFooter.Properties.Items.AddRange(New Object() {"Left", "Center", "Right"})
        Me.cboAlignmentFooter.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboAlignmentFooter.Size = New System.Drawing.Size(64, 20)
        Me.cboAlignmentFooter.TabIndex = 234
        '
        'edtFooterColor
        '
        Me.edtFooterColor.EditValue = System.Drawing.Color.Empty
        Me.edtFooterColor.Location = New System.Drawing.Point(102, 57)
        Me.edtFooterColor.Name = "edtFooterColor"
        Me.edtFooterColor.Properties.AutoHeight = False
        Me.edtFooterColor.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.edtFooterColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtFooterColor.Size = New System.Drawing.Size(153, 20)
        Me.edtFooterColor.TabIndex = 228
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 40)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(68, 13)
        Me.Label14.TabIndex = 230
        Me.Label14.Text = "Font / Color:"
        '
        'btnFontFooter
        '
        Me.btnFontFooter.Location = New System.Drawing.Point(102, 34)
        Me.btnFontFooter.Name = "btnFontFooter"
        Me.btnFontFooter.Size = New System.Drawing.Size(82, 20)
        Me.btnFontFooter.TabIndex = 226
        Me.btnFontFooter.Text = "Font"
        '
        'txtfootertext
        '
        Me.txtfootertext.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtfootertext.Location = New System.Drawing.Point(102, 10)
        Me.txtfootertext.Name = "txtfootertext"
        Me.txtfootertext.Size = New System.Drawing.Size(152, 21)
        Me.txtfootertext.TabIndex = 227
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Silver
        Me.Panel1.Location = New System.Drawing.Point(17, 329)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(279, 1)
        Me.Panel1.TabIndex = 235
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.Location = New System.Drawing.Point(16, 119)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(279, 1)
        Me.Panel2.TabIndex = 236
        '
        'edtBorderColor
        '
        Me.edtBorderColor.EditValue = System.Drawing.Color.Empty
        Me.edtBorderColor.Location = New System.Drawing.Point(118, 188)
        Me.edtBorderColor.Name = "edtBorderColor"
        Me.edtBorderColor.Properties.AutoHeight = False
        Me.edtBorderColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtBorderColor.Size = New System.Drawing.Size(65, 23)
        Me.edtBorderColor.TabIndex = 238
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(26, 190)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 239
        Me.Label4.Text = "Border Color:"
        '
        'chkSHowFooter
        '
        Me.chkSHowFooter.Location = New System.Drawing.Point(3, 12)
        Me.chkSHowFooter.Name = "chkSHowFooter"
        Me.chkSHowFooter.Properties.Caption = "Show Footer:"
        Me.chkSHowFooter.Size = New System.Drawing.Size(87, 20)
        Me.chkSHowFooter.TabIndex = 231
        Me.chkSHowFooter.Tag = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 240
        Me.Label2.Text = "Fill Color:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 13)
        Me.Label8.TabIndex = 241
        Me.Label8.Text = "Fill Color:"
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.chkSHowHeader)
        Me.pnlHeader.Controls.Add(Me.Label6)
        Me.pnlHeader.Controls.Add(Me.Label2)
        Me.pnlHeader.Controls.Add(Me.txtheadertext)
        Me.pnlHeader.Controls.Add(Me.btnFontHeader)
        Me.pnlHeader.Controls.Add(Me.edtHeaderColor)
        Me.pnlHeader.Controls.Add(Me.cboAlignmentHeader)
        Me.pnlHeader.Location = New System.Drawing.Point(16, 24)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(265, 84)
        Me.pnlHeader.TabIndex = 242
        '
        'pnlFooter
        '
        Me.pnlFooter.Controls.Add(Me.chkSHowFooter)
        Me.pnlFooter.Controls.Add(Me.Label14)
        Me.pnlFooter.Controls.Add(Me.Label8)
        Me.pnlFooter.Controls.Add(Me.txtfootertext)
        Me.pnlFooter.Controls.Add(Me.btnFontFooter)
        Me.pnlFooter.Controls.Add(Me.edtFooterColor)
        Me.pnlFooter.Controls.Add(Me.cboAlignmentFooter)
        Me.pnlFooter.Location = New System.Drawing.Point(16, 341)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(265, 85)
        Me.pnlFooter.TabIndex = 243
        '
        'PanelGallanex1
        '
        Me.PanelGallanex1.BackGroundColor = System.Drawing.Color.LightBlue
        Me.PanelGallanex1.BorderColor = System.Drawing.Color.Orange
        Me.PanelGallanex1.BorderSize = 1
        Me.PanelGallanex1.CornerDiameter = 0
        Me.PanelGallanex1.FooterBackColor = System.Drawing.Color.White
        Me.PanelGallanex1.FooterFont = New System.Drawing.Font("Arial", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelGallanex1.FooterText = "Footer Total"
        Me.PanelGallanex1.FooterTextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PanelGallanex1.FooterVisible = True
        Me.PanelGallanex1.HeaderBackColor = System.Drawing.Color.DarkOrange
        Me.PanelGallanex1.HeaderFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelGallanex1.HeaderText = "Header Text"
        Me.PanelGallanex1.HeaderTextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PanelGallanex1.HeaderVisible = True
        Me.PanelGallanex1.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Classic
        Me.PanelGallanex1.Location = New System.Drawing.Point(40, 30)
        Me.PanelGallanex1.Name = "PanelGallanex1"
        Me.PanelGallanex1.RunDesignerWizard = True
        Me.PanelGallanex1.Size = New System.Drawing.Size(400, 400)
        Me.PanelGallanex1.TabIndex = 244
        '
        'btnDockNone
        '
        Me.btnDockNone.Location = New System.Drawing.Point(118, 231)
        Me.btnDockNone.Name = "btnDockNone"
        Me.btnDockNone.Size = New System.Drawing.Size(130, 21)
        Me.btnDockNone.TabIndex = 284
        Me.btnDockNone.Text = "No docking"
        '
        'btnDockFill
        '
        Me.btnDockFill.Location = New System.Drawing.Point(158, 271)
        Me.btnDockFill.Name = "btnDockFill"
        Me.btnDockFill.Size = New System.Drawing.Size(49, 26)
        Me.btnDockFill.TabIndex = 283
        Me.btnDockFill.Text = "Fill"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(53, 234)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 13)
        Me.Label9.TabIndex = 282
        Me.Label9.Text = "Docked:"
        '
        'btnDockRight
        '
        Me.btnDockRight.Location = New System.Drawing.Point(206, 271)
        Me.btnDockRight.Name = "btnDockRight"
        Me.btnDockRight.Size = New System.Drawing.Size(42, 26)
        Me.btnDockRight.TabIndex = 281
        Me.btnDockRight.Text = "Right"
        '
        'btnDockLeft
        '
        Me.btnDockLeft.Location = New System.Drawing.Point(118, 271)
        Me.btnDockLeft.Name = "btnDockLeft"
        Me.btnDockLeft.Size = New System.Drawing.Size(43, 26)
        Me.btnDockLeft.TabIndex = 280
        Me.btnDockLeft.Text = "Left"
        '
        'btnDockBottom
        '
        Me.btnDockBottom.Location = New System.Drawing.Point(118, 296)
        Me.btnDockBottom.Name = "btnDockBottom"
        Me.btnDockBottom.Size = New System.Drawing.Size(130, 21)
        Me.btnDockBottom.TabIndex = 279
        Me.btnDockBottom.Text = "Bottom"
        '
        'btnDockTop
        '
        Me.btnDockTop.Location = New System.Drawing.Point(118, 251)
        Me.btnDockTop.Name = "btnDockTop"
        Me.btnDockTop.Size = New System.Drawing.Size(130, 21)
        Me.btnDockTop.TabIndex = 278
        Me.btnDockTop.Text = "Top"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.PanelGallanex1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(480, 460)
        Me.Panel3.TabIndex = 285
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.pnlHeader)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.btnDockNone)
        Me.Panel4.Controls.Add(Me.btnDockFill)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.Label9)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.btnDockRight)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.btnDockLeft)
        Me.Panel4.Controls.Add(Me.edtBackColor)
        Me.Panel4.Controls.Add(Me.btnDockBottom)
        Me.Panel4.Controls.Add(Me.cboStyle)
        Me.Panel4.Controls.Add(Me.btnDockTop)
        Me.Panel4.Controls.Add(Me.numBorderWidth)
        Me.Panel4.Controls.Add(Me.Panel1)
        Me.Panel4.Controls.Add(Me.Panel2)
        Me.Panel4.Controls.Add(Me.edtBorderColor)
        Me.Panel4.Controls.Add(Me.pnlFooter)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(480, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(292, 460)
        Me.Panel4.TabIndex = 286
        '
        'wzdPanelControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(772, 525)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "wzdPanelControl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Panel Properties"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Panel4, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.pnlBottonMaster.PerformLayout()
        CType(Me.cboStyle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtHeaderColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtBackColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCornerDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSHowHeader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAlignmentHeader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckBox1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBorderWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAlignmentFooter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtFooterColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtBorderColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSHowFooter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlFooter.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboStyle As DevExpress.XtraEditors.ComboBoxEdit
    Private WithEvents edtHeaderColor As DevExpress.XtraEditors.ColorPickEdit
    Private WithEvents edtBackColor As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnFontHeader As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtheadertext As System.Windows.Forms.TextBox
    Friend WithEvents numCornerDiameter As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkSHowHeader As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboAlignmentHeader As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CheckBox1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents numBorderWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboAlignmentFooter As DevExpress.XtraEditors.ComboBoxEdit
    Private WithEvents edtFooterColor As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnFontFooter As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtfootertext As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents edtBorderColor As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkSHowFooter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents PanelGallanex1 As Gallanex.Common.Classes.CustomControls.PanelGallanex
    Friend WithEvents btnDockNone As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockFill As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnDockRight As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockLeft As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockBottom As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockTop As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
End Class
