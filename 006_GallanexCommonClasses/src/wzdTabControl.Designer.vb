<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdTabControl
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(wzdTabControl))
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.TabControl1 = New Gallanex.Common.Classes.CustomControls.TabControlGallanexThemed()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.chkVisible = New DevExpress.XtraEditors.CheckEdit()
        Me.btnImageChange = New DevExpress.XtraEditors.SimpleButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTabText = New System.Windows.Forms.TextBox()
        Me.edtTabBackColor = New DevExpress.XtraEditors.ColorPickEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnTabRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.btnTabAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnRight = New DevExpress.XtraEditors.SimpleButton()
        Me.btnLeft = New DevExpress.XtraEditors.SimpleButton()
        Me.btnBottom = New DevExpress.XtraEditors.SimpleButton()
        Me.btnTop = New DevExpress.XtraEditors.SimpleButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkAutoFill = New DevExpress.XtraEditors.CheckEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboStyle = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkMultiLine = New DevExpress.XtraEditors.CheckEdit()
        Me.btnDockRight = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDockLeft = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDockBottom = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDockTop = New DevExpress.XtraEditors.SimpleButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnDockFill = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDockNone = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnPositionNext = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPositionBack = New DevExpress.XtraEditors.SimpleButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.icbImage = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkTabIndicator = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDisplayCount = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVisible.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtTabBackColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoFill.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStyle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMultiLine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.icbImage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTabIndicator.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.Label11)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Controls.Add(Me.Label10)
        Me.pnlBottonMaster.Controls.Add(Me.chkDisplayCount)
        Me.pnlBottonMaster.Controls.Add(Me.icbImage)
        Me.pnlBottonMaster.Controls.Add(Me.chkTabIndicator)
        Me.pnlBottonMaster.Controls.Add(Me.Label9)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 370)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(772, 65)
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(534, 17)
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
        Me.uiBtnCancel.Location = New System.Drawing.Point(650, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(110, 36)
        Me.uiBtnCancel.TabIndex = 192
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TabControl1.BorderStylePage = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TabControl1.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.[True]
        Me.TabControl1.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Colorfull
        Me.TabControl1.Location = New System.Drawing.Point(25, 55)
        Me.TabControl1.LookAndFeel.SkinName = "Visual Studio 2013 Light"
        Me.TabControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.PaintStyleName = "WindowsXP"
        Me.TabControl1.RunDesignerWizard = True
        Me.TabControl1.Size = New System.Drawing.Size(520, 300)
        Me.TabControl1.TabIndex = 203
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 34)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(547, 229)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 34)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(547, 229)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'chkVisible
        '
        Me.chkVisible.Location = New System.Drawing.Point(64, 176)
        Me.chkVisible.Name = "chkVisible"
        Me.chkVisible.Properties.Caption = "Visible"
        Me.chkVisible.Size = New System.Drawing.Size(55, 20)
        Me.chkVisible.TabIndex = 270
        '
        'btnImageChange
        '
        Me.btnImageChange.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnImageChange.Appearance.Options.UseBackColor = True
        Me.btnImageChange.Location = New System.Drawing.Point(64, 116)
        Me.btnImageChange.Name = "btnImageChange"
        Me.btnImageChange.Size = New System.Drawing.Size(58, 18)
        Me.btnImageChange.TabIndex = 269
        Me.btnImageChange.Text = "Change"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(24, 118)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 13)
        Me.Label8.TabIndex = 266
        Me.Label8.Text = "Image"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(29, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 265
        Me.Label6.Text = "Color"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTabText
        '
        Me.txtTabText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTabText.Location = New System.Drawing.Point(64, 55)
        Me.txtTabText.Name = "txtTabText"
        Me.txtTabText.Size = New System.Drawing.Size(124, 21)
        Me.txtTabText.TabIndex = 264
        '
        'edtTabBackColor
        '
        Me.edtTabBackColor.EditValue = System.Drawing.Color.Empty
        Me.edtTabBackColor.Location = New System.Drawing.Point(64, 84)
        Me.edtTabBackColor.Name = "edtTabBackColor"
        Me.edtTabBackColor.Properties.AutoHeight = False
        Me.edtTabBackColor.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.edtTabBackColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtTabBackColor.Size = New System.Drawing.Size(124, 23)
        Me.edtTabBackColor.TabIndex = 262
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(324, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 263
        Me.Label4.Text = "Pages"
        '
        'btnTabRemove
        '
        Me.btnTabRemove.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnTabRemove.Appearance.Options.UseBackColor = True
        Me.btnTabRemove.Location = New System.Drawing.Point(457, 12)
        Me.btnTabRemove.Name = "btnTabRemove"
        Me.btnTabRemove.Size = New System.Drawing.Size(88, 26)
        Me.btnTabRemove.TabIndex = 261
        Me.btnTabRemove.Text = "Remove"
        '
        'btnTabAdd
        '
        Me.btnTabAdd.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnTabAdd.Appearance.Options.UseBackColor = True
        Me.btnTabAdd.Location = New System.Drawing.Point(366, 12)
        Me.btnTabAdd.Name = "btnTabAdd"
        Me.btnTabAdd.Size = New System.Drawing.Size(85, 26)
        Me.btnTabAdd.TabIndex = 260
        Me.btnTabAdd.Text = "Add"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 259
        Me.Label3.Text = "Caption"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnRight
        '
        Me.btnRight.Location = New System.Drawing.Point(152, 245)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(36, 18)
        Me.btnRight.TabIndex = 258
        Me.btnRight.Text = "Right"
        '
        'btnLeft
        '
        Me.btnLeft.Location = New System.Drawing.Point(64, 245)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(37, 18)
        Me.btnLeft.TabIndex = 257
        Me.btnLeft.Text = "Left"
        '
        'btnBottom
        '
        Me.btnBottom.Location = New System.Drawing.Point(64, 262)
        Me.btnBottom.Name = "btnBottom"
        Me.btnBottom.Size = New System.Drawing.Size(124, 17)
        Me.btnBottom.TabIndex = 256
        Me.btnBottom.Text = "Bottom"
        '
        'btnTop
        '
        Me.btnTop.Location = New System.Drawing.Point(64, 229)
        Me.btnTop.Name = "btnTop"
        Me.btnTop.Size = New System.Drawing.Size(124, 17)
        Me.btnTop.TabIndex = 255
        Me.btnTop.Text = "Top"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 156)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 254
        Me.Label2.Text = "Headers"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkAutoFill
        '
        Me.chkAutoFill.Location = New System.Drawing.Point(64, 152)
        Me.chkAutoFill.Name = "chkAutoFill"
        Me.chkAutoFill.Properties.Caption = "AutoSize"
        Me.chkAutoFill.Size = New System.Drawing.Size(65, 20)
        Me.chkAutoFill.TabIndex = 253
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 233)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 252
        Me.Label1.Text = "Location"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboStyle
        '
        Me.cboStyle.Location = New System.Drawing.Point(64, 200)
        Me.cboStyle.Name = "cboStyle"
        Me.cboStyle.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboStyle.Properties.Items.AddRange(New Object() {"Classic", "Colorfull", "Rounded"})
        Me.cboStyle.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboStyle.Size = New System.Drawing.Size(124, 20)
        Me.cboStyle.TabIndex = 250
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(30, 204)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(31, 13)
        Me.Label7.TabIndex = 251
        Me.Label7.Text = "Style"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkMultiLine
        '
        Me.chkMultiLine.Location = New System.Drawing.Point(132, 176)
        Me.chkMultiLine.Name = "chkMultiLine"
        Me.chkMultiLine.Properties.Caption = "Wrapped"
        Me.chkMultiLine.Size = New System.Drawing.Size(67, 20)
        Me.chkMultiLine.TabIndex = 249
        '
        'btnDockRight
        '
        Me.btnDockRight.Location = New System.Drawing.Point(150, 325)
        Me.btnDockRight.Name = "btnDockRight"
        Me.btnDockRight.Size = New System.Drawing.Size(38, 18)
        Me.btnDockRight.TabIndex = 274
        Me.btnDockRight.Text = "Right"
        '
        'btnDockLeft
        '
        Me.btnDockLeft.Location = New System.Drawing.Point(64, 325)
        Me.btnDockLeft.Name = "btnDockLeft"
        Me.btnDockLeft.Size = New System.Drawing.Size(41, 18)
        Me.btnDockLeft.TabIndex = 273
        Me.btnDockLeft.Text = "Left"
        '
        'btnDockBottom
        '
        Me.btnDockBottom.Location = New System.Drawing.Point(64, 342)
        Me.btnDockBottom.Name = "btnDockBottom"
        Me.btnDockBottom.Size = New System.Drawing.Size(124, 17)
        Me.btnDockBottom.TabIndex = 272
        Me.btnDockBottom.Text = "Bottom"
        '
        'btnDockTop
        '
        Me.btnDockTop.Location = New System.Drawing.Point(64, 309)
        Me.btnDockTop.Name = "btnDockTop"
        Me.btnDockTop.Size = New System.Drawing.Size(124, 17)
        Me.btnDockTop.TabIndex = 271
        Me.btnDockTop.Text = "Top"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(19, 291)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 275
        Me.Label5.Text = "Docked"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnDockFill
        '
        Me.btnDockFill.Location = New System.Drawing.Point(104, 325)
        Me.btnDockFill.Name = "btnDockFill"
        Me.btnDockFill.Size = New System.Drawing.Size(47, 18)
        Me.btnDockFill.TabIndex = 276
        Me.btnDockFill.Text = "Fill"
        '
        'btnDockNone
        '
        Me.btnDockNone.Location = New System.Drawing.Point(64, 288)
        Me.btnDockNone.Name = "btnDockNone"
        Me.btnDockNone.Size = New System.Drawing.Size(124, 17)
        Me.btnDockNone.TabIndex = 277
        Me.btnDockNone.Text = "No docking"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.btnPositionNext)
        Me.Panel3.Controls.Add(Me.btnPositionBack)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.TabControl1)
        Me.Panel3.Controls.Add(Me.btnTabRemove)
        Me.Panel3.Controls.Add(Me.btnTabAdd)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 55)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(558, 315)
        Me.Panel3.TabIndex = 278
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(18, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 269
        Me.Label12.Text = "Position"
        '
        'btnPositionNext
        '
        Me.btnPositionNext.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnPositionNext.Appearance.Options.UseBackColor = True
        Me.btnPositionNext.Location = New System.Drawing.Point(114, 12)
        Me.btnPositionNext.Name = "btnPositionNext"
        Me.btnPositionNext.Size = New System.Drawing.Size(50, 26)
        Me.btnPositionNext.TabIndex = 268
        Me.btnPositionNext.Text = ">"
        '
        'btnPositionBack
        '
        Me.btnPositionBack.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnPositionBack.Appearance.Options.UseBackColor = True
        Me.btnPositionBack.Location = New System.Drawing.Point(64, 12)
        Me.btnPositionBack.Name = "btnPositionBack"
        Me.btnPositionBack.Size = New System.Drawing.Size(47, 26)
        Me.btnPositionBack.TabIndex = 267
        Me.btnPositionBack.Text = "<"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cboStyle)
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.Panel2)
        Me.Panel4.Controls.Add(Me.btnDockNone)
        Me.Panel4.Controls.Add(Me.chkAutoFill)
        Me.Panel4.Controls.Add(Me.btnDockBottom)
        Me.Panel4.Controls.Add(Me.btnRight)
        Me.Panel4.Controls.Add(Me.chkVisible)
        Me.Panel4.Controls.Add(Me.btnDockFill)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.btnLeft)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.btnDockTop)
        Me.Panel4.Controls.Add(Me.chkMultiLine)
        Me.Panel4.Controls.Add(Me.Label5)
        Me.Panel4.Controls.Add(Me.btnBottom)
        Me.Panel4.Controls.Add(Me.btnDockRight)
        Me.Panel4.Controls.Add(Me.btnTop)
        Me.Panel4.Controls.Add(Me.btnDockLeft)
        Me.Panel4.Controls.Add(Me.SimpleButton1)
        Me.Panel4.Controls.Add(Me.btnImageChange)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.Label8)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Controls.Add(Me.edtTabBackColor)
        Me.Panel4.Controls.Add(Me.txtTabText)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(558, 55)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(214, 315)
        Me.Panel4.TabIndex = 279
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.Location = New System.Drawing.Point(6, 145)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(211, 1)
        Me.Panel2.TabIndex = 267
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Appearance.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SimpleButton1.Appearance.Options.UseBackColor = True
        Me.SimpleButton1.Location = New System.Drawing.Point(131, 116)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(57, 18)
        Me.SimpleButton1.TabIndex = 278
        Me.SimpleButton1.Text = "Clear"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(305, 42)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(81, 13)
        Me.Label11.TabIndex = 284
        Me.Label11.Text = "Count Numeric:"
        Me.Label11.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(305, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 13)
        Me.Label10.TabIndex = 283
        Me.Label10.Text = "Count Image:"
        Me.Label10.Visible = False
        '
        'icbImage
        '
        Me.icbImage.Location = New System.Drawing.Point(413, 12)
        Me.icbImage.Name = "icbImage"
        Me.icbImage.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.icbImage.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Green", Nothing, 2), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Yellow", Nothing, 5), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Red", Nothing, 4), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Check Box", Nothing, 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Blue X", Nothing, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Plus Sign", Nothing, 3)})
        Me.icbImage.Properties.LargeImages = Me.ImageList1
        Me.icbImage.Properties.SmallImages = Me.ImageList1
        Me.icbImage.Size = New System.Drawing.Size(92, 20)
        Me.icbImage.TabIndex = 280
        Me.icbImage.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "CheckBox_BLUE_ON.png")
        Me.ImageList1.Images.SetKeyName(1, "CheckBox_ON.png")
        Me.ImageList1.Images.SetKeyName(2, "GreenCircle_ON.png")
        Me.ImageList1.Images.SetKeyName(3, "PlusSign_ON.png")
        Me.ImageList1.Images.SetKeyName(4, "RedCircle_ON.png")
        Me.ImageList1.Images.SetKeyName(5, "YellowCircle_ON.png")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(72, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 13)
        Me.Label9.TabIndex = 282
        Me.Label9.Text = "Count Options:"
        Me.Label9.Visible = False
        '
        'chkTabIndicator
        '
        Me.chkTabIndicator.Location = New System.Drawing.Point(156, 12)
        Me.chkTabIndicator.Name = "chkTabIndicator"
        Me.chkTabIndicator.Properties.Caption = "Display count on tab"
        Me.chkTabIndicator.Size = New System.Drawing.Size(133, 20)
        Me.chkTabIndicator.TabIndex = 281
        Me.chkTabIndicator.Visible = False
        '
        'chkDisplayCount
        '
        Me.chkDisplayCount.Location = New System.Drawing.Point(413, 38)
        Me.chkDisplayCount.Name = "chkDisplayCount"
        Me.chkDisplayCount.Properties.Caption = "Display count"
        Me.chkDisplayCount.Size = New System.Drawing.Size(92, 20)
        Me.chkDisplayCount.TabIndex = 280
        Me.chkDisplayCount.Visible = False
        '
        'wzdTabControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(772, 435)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "wzdTabControl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tab Control Property"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Panel4, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.pnlBottonMaster.PerformLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVisible.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtTabBackColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoFill.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStyle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMultiLine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.icbImage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTabIndicator.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents chkVisible As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnImageChange As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTabText As System.Windows.Forms.TextBox
    Private WithEvents edtTabBackColor As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnTabRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTabAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnRight As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnLeft As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnBottom As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnTop As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkAutoFill As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboStyle As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkMultiLine As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnDockRight As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockLeft As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockBottom As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockTop As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnDockFill As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDockNone As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkTabIndicator As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDisplayCount As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents icbImage As DevExpress.XtraEditors.ImageComboBoxEdit
    Public WithEvents TabControl1 As Gallanex.Common.Classes.CustomControls.TabControlGallanexThemed
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnPositionNext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPositionBack As DevExpress.XtraEditors.SimpleButton
End Class
