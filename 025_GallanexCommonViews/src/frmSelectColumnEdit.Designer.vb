<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectColumnEdit
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCaption As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UiCmbFormat As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiCmbCasing As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents numMultiLine As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents UiCmbGroup As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents numDecimalFormat As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents uiBtnDetailsACT As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents numMultiLineCaption As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents UiCmbField As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiCmbType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents UiCheckDisplayButton As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblGrouping As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectColumnEdit))
        Me.UiCheckDisplayButton = New DevExpress.XtraEditors.CheckEdit
        Me.UiCmbType = New Janus.Windows.EditControls.UIComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtCaption = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.UiCmbField = New Janus.Windows.EditControls.UIComboBox
        Me.uiBtnDetailsACT = New Janus.Windows.EditControls.UIButton
        Me.Label13 = New System.Windows.Forms.Label
        Me.UiCmbMathField = New Janus.Windows.EditControls.UIComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.UiColorButton1 = New Janus.Windows.EditControls.UIColorButton
        Me.UiCmbGroup = New Janus.Windows.EditControls.UIComboBox
        Me.lblGrouping = New System.Windows.Forms.Label
        Me.UiCmbCasing = New Janus.Windows.EditControls.UIComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.numMultiLineCaption = New Janus.Windows.GridEX.EditControls.IntegerUpDown
        Me.UiCmbFormat = New Janus.Windows.EditControls.UIComboBox
        Me.numDecimalFormat = New Janus.Windows.GridEX.EditControls.IntegerUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.numMultiLine = New Janus.Windows.GridEX.EditControls.IntegerUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDisplayName = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.uiBtnDetails = New DevExpress.XtraEditors.DropDownButton
        Me.UiBtnCancel = New DevExpress.XtraEditors.DropDownButton
        Me.UiBtnOK = New DevExpress.XtraEditors.DropDownButton
        Me.btnAlignLeft = New System.Windows.Forms.Button
        Me.btnAlignRight = New System.Windows.Forms.Button
        Me.btnAlignCenter = New System.Windows.Forms.Button
        Me.txtTagString = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.GroupControl4 = New DevExpress.XtraEditors.GroupControl
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.Label14 = New System.Windows.Forms.Label
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.btnMathNone = New System.Windows.Forms.Button
        Me.btnMathAverage = New System.Windows.Forms.Button
        Me.btnMathTotal = New System.Windows.Forms.Button
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl
        Me.GroupControl5 = New DevExpress.XtraEditors.GroupControl
        Me.cboMathDateEnd = New System.Windows.Forms.ComboBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.cboMathDateStart = New System.Windows.Forms.ComboBox
        Me.cboMathDatePart = New System.Windows.Forms.ComboBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.lblHeight = New System.Windows.Forms.Label
        Me.intHeight = New Janus.Windows.GridEX.EditControls.IntegerUpDown
        Me.lblWidth = New System.Windows.Forms.Label
        Me.intWidth = New Janus.Windows.GridEX.EditControls.IntegerUpDown
        CType(Me.UiCheckDisplayButton.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl4.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl5.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiCheckDisplayButton
        '
        Me.UiCheckDisplayButton.Location = New System.Drawing.Point(220, 125)
        Me.UiCheckDisplayButton.Name = "UiCheckDisplayButton"
        Me.UiCheckDisplayButton.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.UiCheckDisplayButton.Properties.Appearance.Options.UseBackColor = True
        Me.UiCheckDisplayButton.Properties.Caption = "Edit button."
        Me.UiCheckDisplayButton.Size = New System.Drawing.Size(78, 19)
        Me.UiCheckDisplayButton.TabIndex = 4
        '
        'UiCmbType
        '
        Me.UiCmbType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCmbType.Location = New System.Drawing.Point(88, 122)
        Me.UiCmbType.Name = "UiCmbType"
        Me.UiCmbType.Size = New System.Drawing.Size(114, 21)
        Me.UiCmbType.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(48, 127)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 13)
        Me.Label12.TabIndex = 68
        Me.Label12.Text = "Type:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCaption
        '
        Me.txtCaption.BackColor = System.Drawing.Color.White
        Me.txtCaption.Location = New System.Drawing.Point(88, 34)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(207, 21)
        Me.txtCaption.TabIndex = 0
        Me.txtCaption.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(8, 97)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 13)
        Me.Label11.TabIndex = 65
        Me.Label11.Text = "Data Member:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(36, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Caption:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiCmbField
        '
        Me.UiCmbField.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCmbField.Enabled = False
        Me.UiCmbField.Location = New System.Drawing.Point(88, 92)
        Me.UiCmbField.Name = "UiCmbField"
        Me.UiCmbField.Size = New System.Drawing.Size(207, 21)
        Me.UiCmbField.TabIndex = 2
        '
        'uiBtnDetailsACT
        '
        Me.uiBtnDetailsACT.Location = New System.Drawing.Point(557, 61)
        Me.uiBtnDetailsACT.Name = "uiBtnDetailsACT"
        Me.uiBtnDetailsACT.Size = New System.Drawing.Size(86, 26)
        Me.uiBtnDetailsACT.TabIndex = 4
        Me.uiBtnDetailsACT.Text = "ACT Field..."
        Me.uiBtnDetailsACT.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(21, 67)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 13)
        Me.Label13.TabIndex = 63
        Me.Label13.Text = "Copy Into:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiCmbMathField
        '
        Me.UiCmbMathField.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCmbMathField.Location = New System.Drawing.Point(88, 64)
        Me.UiCmbMathField.Name = "UiCmbMathField"
        Me.UiCmbMathField.Size = New System.Drawing.Size(207, 21)
        Me.UiCmbMathField.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(37, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "Footer:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(12, 67)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 69
        Me.Label10.Text = "Cell Height:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(38, 71)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 13)
        Me.Label7.TabIndex = 68
        Me.Label7.Text = "Color:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UiColorButton1
        '
        Me.UiColorButton1.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
        Me.UiColorButton1.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButton1.ColorPicker.Name = ""
        Me.UiColorButton1.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButton1.ColorPicker.TabIndex = 0
        Me.UiColorButton1.Location = New System.Drawing.Point(85, 64)
        Me.UiColorButton1.Name = "UiColorButton1"
        Me.UiColorButton1.Size = New System.Drawing.Size(202, 26)
        Me.UiColorButton1.TabIndex = 0
        Me.UiColorButton1.Text = "UiColorButton1"
        '
        'UiCmbGroup
        '
        Me.UiCmbGroup.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCmbGroup.Location = New System.Drawing.Point(84, 118)
        Me.UiCmbGroup.Name = "UiCmbGroup"
        Me.UiCmbGroup.Size = New System.Drawing.Size(202, 21)
        Me.UiCmbGroup.TabIndex = 5
        '
        'lblGrouping
        '
        Me.lblGrouping.AutoSize = True
        Me.lblGrouping.BackColor = System.Drawing.Color.Transparent
        Me.lblGrouping.Location = New System.Drawing.Point(20, 123)
        Me.lblGrouping.Name = "lblGrouping"
        Me.lblGrouping.Size = New System.Drawing.Size(54, 13)
        Me.lblGrouping.TabIndex = 61
        Me.lblGrouping.Text = "Grouping:"
        Me.lblGrouping.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiCmbCasing
        '
        Me.UiCmbCasing.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCmbCasing.Location = New System.Drawing.Point(84, 91)
        Me.UiCmbCasing.Name = "UiCmbCasing"
        Me.UiCmbCasing.Size = New System.Drawing.Size(202, 21)
        Me.UiCmbCasing.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(31, 95)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "Casing:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(13, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 47
        Me.Label6.Text = "Data Type:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numMultiLineCaption
        '
        Me.numMultiLineCaption.Location = New System.Drawing.Point(243, 63)
        Me.numMultiLineCaption.Maximum = 3
        Me.numMultiLineCaption.Minimum = 1
        Me.numMultiLineCaption.Name = "numMultiLineCaption"
        Me.numMultiLineCaption.Size = New System.Drawing.Size(44, 21)
        Me.numMultiLineCaption.TabIndex = 4
        Me.numMultiLineCaption.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numMultiLineCaption.Value = 1
        '
        'UiCmbFormat
        '
        Me.UiCmbFormat.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCmbFormat.Location = New System.Drawing.Point(84, 34)
        Me.UiCmbFormat.Name = "UiCmbFormat"
        Me.UiCmbFormat.Size = New System.Drawing.Size(104, 21)
        Me.UiCmbFormat.TabIndex = 0
        '
        'numDecimalFormat
        '
        Me.numDecimalFormat.Location = New System.Drawing.Point(243, 35)
        Me.numDecimalFormat.Maximum = 4
        Me.numDecimalFormat.Name = "numDecimalFormat"
        Me.numDecimalFormat.Size = New System.Drawing.Size(44, 21)
        Me.numDecimalFormat.TabIndex = 3
        Me.numDecimalFormat.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numDecimalFormat.Value = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(193, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Decimal:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numMultiLine
        '
        Me.numMultiLine.Location = New System.Drawing.Point(84, 63)
        Me.numMultiLine.Name = "numMultiLine"
        Me.numMultiLine.Size = New System.Drawing.Size(104, 21)
        Me.numMultiLine.TabIndex = 2
        Me.numMultiLine.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numMultiLine.Value = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(198, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Header:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDisplayName
        '
        Me.txtDisplayName.BackColor = System.Drawing.Color.White
        Me.txtDisplayName.Enabled = False
        Me.txtDisplayName.Location = New System.Drawing.Point(88, 63)
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.ReadOnly = True
        Me.txtDisplayName.Size = New System.Drawing.Size(207, 21)
        Me.txtDisplayName.TabIndex = 1
        Me.txtDisplayName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(7, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 70
        Me.Label2.Text = "Display Name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.uiBtnDetails)
        Me.Panel1.Controls.Add(Me.UiBtnCancel)
        Me.Panel1.Controls.Add(Me.UiBtnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 306)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(677, 53)
        Me.Panel1.TabIndex = 0
        '
        'uiBtnDetails
        '
        Me.uiBtnDetails.ImageIndex = 1
        Me.uiBtnDetails.Location = New System.Drawing.Point(21, 11)
        Me.uiBtnDetails.Name = "uiBtnDetails"
        Me.uiBtnDetails.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnDetails.ShowArrowButton = False
        Me.uiBtnDetails.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnDetails.TabIndex = 0
        Me.uiBtnDetails.Text = "Advanced..."
        '
        'UiBtnCancel
        '
        Me.UiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UiBtnCancel.ImageIndex = 1
        Me.UiBtnCancel.Location = New System.Drawing.Point(564, 11)
        Me.UiBtnCancel.Name = "UiBtnCancel"
        Me.UiBtnCancel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnCancel.ShowArrowButton = False
        Me.UiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.UiBtnCancel.TabIndex = 2
        Me.UiBtnCancel.Text = "Cancel"
        '
        'UiBtnOK
        '
        Me.UiBtnOK.ImageIndex = 1
        Me.UiBtnOK.Location = New System.Drawing.Point(458, 11)
        Me.UiBtnOK.Name = "UiBtnOK"
        Me.UiBtnOK.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnOK.ShowArrowButton = False
        Me.UiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.UiBtnOK.TabIndex = 1
        Me.UiBtnOK.Text = "OK"
        '
        'btnAlignLeft
        '
        Me.btnAlignLeft.BackColor = System.Drawing.SystemColors.Control
        Me.btnAlignLeft.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAlignLeft.Image = CType(resources.GetObject("btnAlignLeft.Image"), System.Drawing.Image)
        Me.btnAlignLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAlignLeft.Location = New System.Drawing.Point(84, 29)
        Me.btnAlignLeft.Name = "btnAlignLeft"
        Me.btnAlignLeft.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btnAlignLeft.Size = New System.Drawing.Size(67, 27)
        Me.btnAlignLeft.TabIndex = 64
        Me.btnAlignLeft.Text = "Left"
        Me.btnAlignLeft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAlignLeft.UseVisualStyleBackColor = False
        '
        'btnAlignRight
        '
        Me.btnAlignRight.BackColor = System.Drawing.SystemColors.Control
        Me.btnAlignRight.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAlignRight.Image = CType(resources.GetObject("btnAlignRight.Image"), System.Drawing.Image)
        Me.btnAlignRight.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAlignRight.Location = New System.Drawing.Point(216, 29)
        Me.btnAlignRight.Name = "btnAlignRight"
        Me.btnAlignRight.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btnAlignRight.Size = New System.Drawing.Size(70, 27)
        Me.btnAlignRight.TabIndex = 66
        Me.btnAlignRight.Text = "Right"
        Me.btnAlignRight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAlignRight.UseVisualStyleBackColor = False
        '
        'btnAlignCenter
        '
        Me.btnAlignCenter.BackColor = System.Drawing.SystemColors.Control
        Me.btnAlignCenter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAlignCenter.Image = CType(resources.GetObject("btnAlignCenter.Image"), System.Drawing.Image)
        Me.btnAlignCenter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAlignCenter.Location = New System.Drawing.Point(150, 29)
        Me.btnAlignCenter.Name = "btnAlignCenter"
        Me.btnAlignCenter.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btnAlignCenter.Size = New System.Drawing.Size(67, 27)
        Me.btnAlignCenter.TabIndex = 65
        Me.btnAlignCenter.Text = "Center"
        Me.btnAlignCenter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAlignCenter.UseVisualStyleBackColor = False
        '
        'txtTagString
        '
        Me.txtTagString.Location = New System.Drawing.Point(136, 66)
        Me.txtTagString.Name = "txtTagString"
        Me.txtTagString.Size = New System.Drawing.Size(409, 21)
        Me.txtTagString.TabIndex = 3
        Me.txtTagString.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GroupControl4)
        Me.Panel3.Controls.Add(Me.GroupControl2)
        Me.Panel3.Controls.Add(Me.GroupControl1)
        Me.Panel3.Controls.Add(Me.GroupControl3)
        Me.Panel3.Controls.Add(Me.GroupControl5)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(677, 306)
        Me.Panel3.TabIndex = 166
        '
        'GroupControl4
        '
        Me.GroupControl4.Controls.Add(Me.lblWidth)
        Me.GroupControl4.Controls.Add(Me.intWidth)
        Me.GroupControl4.Controls.Add(Me.lblHeight)
        Me.GroupControl4.Controls.Add(Me.intHeight)
        Me.GroupControl4.Controls.Add(Me.UiCmbFormat)
        Me.GroupControl4.Controls.Add(Me.Label6)
        Me.GroupControl4.Controls.Add(Me.Label1)
        Me.GroupControl4.Controls.Add(Me.Label5)
        Me.GroupControl4.Controls.Add(Me.numDecimalFormat)
        Me.GroupControl4.Controls.Add(Me.lblGrouping)
        Me.GroupControl4.Controls.Add(Me.Label9)
        Me.GroupControl4.Controls.Add(Me.Label10)
        Me.GroupControl4.Controls.Add(Me.numMultiLine)
        Me.GroupControl4.Controls.Add(Me.UiCmbGroup)
        Me.GroupControl4.Controls.Add(Me.UiCmbCasing)
        Me.GroupControl4.Controls.Add(Me.numMultiLineCaption)
        Me.GroupControl4.Location = New System.Drawing.Point(354, 20)
        Me.GroupControl4.Name = "GroupControl4"
        Me.GroupControl4.Size = New System.Drawing.Size(310, 155)
        Me.GroupControl4.TabIndex = 1
        Me.GroupControl4.Text = "Formatting"
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.btnAlignLeft)
        Me.GroupControl2.Controls.Add(Me.Label14)
        Me.GroupControl2.Controls.Add(Me.UiColorButton1)
        Me.GroupControl2.Controls.Add(Me.btnAlignRight)
        Me.GroupControl2.Controls.Add(Me.Label7)
        Me.GroupControl2.Controls.Add(Me.btnAlignCenter)
        Me.GroupControl2.Location = New System.Drawing.Point(354, 191)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(310, 99)
        Me.GroupControl2.TabIndex = 3
        Me.GroupControl2.Text = "Other settings"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(41, 38)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 13)
        Me.Label14.TabIndex = 209
        Me.Label14.Text = "Align:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.UiCmbMathField)
        Me.GroupControl1.Controls.Add(Me.Label4)
        Me.GroupControl1.Controls.Add(Me.btnMathNone)
        Me.GroupControl1.Controls.Add(Me.Label13)
        Me.GroupControl1.Controls.Add(Me.btnMathAverage)
        Me.GroupControl1.Controls.Add(Me.btnMathTotal)
        Me.GroupControl1.Location = New System.Drawing.Point(21, 191)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(311, 99)
        Me.GroupControl1.TabIndex = 2
        Me.GroupControl1.Text = "Math Functions"
        '
        'btnMathNone
        '
        Me.btnMathNone.BackColor = System.Drawing.SystemColors.Control
        Me.btnMathNone.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMathNone.Image = CType(resources.GetObject("btnMathNone.Image"), System.Drawing.Image)
        Me.btnMathNone.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMathNone.Location = New System.Drawing.Point(88, 29)
        Me.btnMathNone.Name = "btnMathNone"
        Me.btnMathNone.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btnMathNone.Size = New System.Drawing.Size(66, 27)
        Me.btnMathNone.TabIndex = 0
        Me.btnMathNone.Text = "None"
        Me.btnMathNone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMathNone.UseVisualStyleBackColor = False
        '
        'btnMathAverage
        '
        Me.btnMathAverage.BackColor = System.Drawing.Color.White
        Me.btnMathAverage.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMathAverage.Image = CType(resources.GetObject("btnMathAverage.Image"), System.Drawing.Image)
        Me.btnMathAverage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMathAverage.Location = New System.Drawing.Point(219, 29)
        Me.btnMathAverage.Name = "btnMathAverage"
        Me.btnMathAverage.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btnMathAverage.Size = New System.Drawing.Size(75, 27)
        Me.btnMathAverage.TabIndex = 2
        Me.btnMathAverage.Text = "Average"
        Me.btnMathAverage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMathAverage.UseVisualStyleBackColor = False
        '
        'btnMathTotal
        '
        Me.btnMathTotal.BackColor = System.Drawing.SystemColors.Control
        Me.btnMathTotal.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMathTotal.Image = CType(resources.GetObject("btnMathTotal.Image"), System.Drawing.Image)
        Me.btnMathTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMathTotal.Location = New System.Drawing.Point(153, 29)
        Me.btnMathTotal.Name = "btnMathTotal"
        Me.btnMathTotal.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.btnMathTotal.Size = New System.Drawing.Size(67, 27)
        Me.btnMathTotal.TabIndex = 1
        Me.btnMathTotal.Text = "Total"
        Me.btnMathTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMathTotal.UseVisualStyleBackColor = False
        '
        'GroupControl3
        '
        Me.GroupControl3.Controls.Add(Me.txtDisplayName)
        Me.GroupControl3.Controls.Add(Me.txtCaption)
        Me.GroupControl3.Controls.Add(Me.Label2)
        Me.GroupControl3.Controls.Add(Me.Label12)
        Me.GroupControl3.Controls.Add(Me.UiCmbField)
        Me.GroupControl3.Controls.Add(Me.Label3)
        Me.GroupControl3.Controls.Add(Me.UiCheckDisplayButton)
        Me.GroupControl3.Controls.Add(Me.Label11)
        Me.GroupControl3.Controls.Add(Me.UiCmbType)
        Me.GroupControl3.Location = New System.Drawing.Point(20, 20)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(310, 155)
        Me.GroupControl3.TabIndex = 0
        Me.GroupControl3.Text = "Data"
        '
        'GroupControl5
        '
        Me.GroupControl5.Controls.Add(Me.cboMathDateEnd)
        Me.GroupControl5.Controls.Add(Me.RadioButton1)
        Me.GroupControl5.Controls.Add(Me.uiBtnDetailsACT)
        Me.GroupControl5.Controls.Add(Me.cboMathDateStart)
        Me.GroupControl5.Controls.Add(Me.cboMathDatePart)
        Me.GroupControl5.Controls.Add(Me.RadioButton2)
        Me.GroupControl5.Controls.Add(Me.txtTagString)
        Me.GroupControl5.Enabled = False
        Me.GroupControl5.Location = New System.Drawing.Point(338, 278)
        Me.GroupControl5.Name = "GroupControl5"
        Me.GroupControl5.Size = New System.Drawing.Size(643, 99)
        Me.GroupControl5.TabIndex = 4
        Me.GroupControl5.Text = "Math Virtual"
        Me.GroupControl5.Visible = False
        '
        'cboMathDateEnd
        '
        Me.cboMathDateEnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMathDateEnd.FormattingEnabled = True
        Me.cboMathDateEnd.Location = New System.Drawing.Point(431, 35)
        Me.cboMathDateEnd.Name = "cboMathDateEnd"
        Me.cboMathDateEnd.Size = New System.Drawing.Size(113, 21)
        Me.cboMathDateEnd.TabIndex = 2
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(23, 39)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(101, 17)
        Me.RadioButton1.TabIndex = 71
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Date Difference"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'cboMathDateStart
        '
        Me.cboMathDateStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMathDateStart.FormattingEnabled = True
        Me.cboMathDateStart.Location = New System.Drawing.Point(280, 35)
        Me.cboMathDateStart.Name = "cboMathDateStart"
        Me.cboMathDateStart.Size = New System.Drawing.Size(145, 21)
        Me.cboMathDateStart.TabIndex = 1
        '
        'cboMathDatePart
        '
        Me.cboMathDatePart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMathDatePart.FormattingEnabled = True
        Me.cboMathDatePart.Items.AddRange(New Object() {"year", "quarter", "month", "dayofyear", "day", "week", "weekday", "hour", "minute", "second", "millisecond", "microsecond", "nanosecond"})
        Me.cboMathDatePart.Location = New System.Drawing.Point(136, 36)
        Me.cboMathDatePart.Name = "cboMathDatePart"
        Me.cboMathDatePart.Size = New System.Drawing.Size(138, 21)
        Me.cboMathDatePart.TabIndex = 0
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(23, 66)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(95, 17)
        Me.RadioButton2.TabIndex = 72
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Date Calculate"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.BackColor = System.Drawing.Color.Transparent
        Me.lblHeight.Location = New System.Drawing.Point(197, 95)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(42, 13)
        Me.lblHeight.TabIndex = 70
        Me.lblHeight.Text = "Height:"
        Me.lblHeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'intHeight
        '
        Me.intHeight.Location = New System.Drawing.Point(242, 91)
        Me.intHeight.Maximum = 500
        Me.intHeight.Name = "intHeight"
        Me.intHeight.Size = New System.Drawing.Size(44, 21)
        Me.intHeight.TabIndex = 71
        Me.intHeight.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.intHeight.Value = 100
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.BackColor = System.Drawing.Color.Transparent
        Me.lblWidth.Location = New System.Drawing.Point(96, 96)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(39, 13)
        Me.lblWidth.TabIndex = 72
        Me.lblWidth.Text = "Width:"
        Me.lblWidth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'intWidth
        '
        Me.intWidth.Location = New System.Drawing.Point(144, 92)
        Me.intWidth.Maximum = 500
        Me.intWidth.Name = "intWidth"
        Me.intWidth.Size = New System.Drawing.Size(44, 21)
        Me.intWidth.TabIndex = 73
        Me.intWidth.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.intWidth.Value = 100
        '
        'frmSelectColumnEdit
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(677, 359)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectColumnEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Column"
        CType(Me.UiCheckDisplayButton.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl4.ResumeLayout(False)
        Me.GroupControl4.PerformLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        Me.GroupControl3.PerformLayout()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl5.ResumeLayout(False)
        Me.GroupControl5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiColorButton1 As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents UiCmbMathField As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtTagString As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents cboMathDatePart As System.Windows.Forms.ComboBox
    Friend WithEvents cboMathDateEnd As System.Windows.Forms.ComboBox
    Friend WithEvents cboMathDateStart As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtDisplayName As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uiBtnDetails As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents UiBtnCancel As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents UiBtnOK As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl5 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl4 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnMathNone As System.Windows.Forms.Button
    Friend WithEvents btnMathAverage As System.Windows.Forms.Button
    Friend WithEvents btnMathTotal As System.Windows.Forms.Button
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents intWidth As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents intHeight As Janus.Windows.GridEX.EditControls.IntegerUpDown
    Friend WithEvents btnAlignLeft As System.Windows.Forms.Button
    Friend WithEvents btnAlignRight As System.Windows.Forms.Button
    Friend WithEvents btnAlignCenter As System.Windows.Forms.Button
End Class
