<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectColumnEdit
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
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents UiCmbMathField As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents UiColorButton1 As Janus.Windows.EditControls.UIColorButton
    Friend WithEvents UsrPanelURLGallanex11 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex3 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UsrPanelUrlGallanex4 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UiButton1 As Janus.Windows.EditControls.UIButton
    Friend WithEvents UsrPanelUrlGallanex5 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents txtTagString As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents cboMathDatePart As System.Windows.Forms.ComboBox
    Friend WithEvents cboMathDateEnd As System.Windows.Forms.ComboBox
    Friend WithEvents cboMathDateStart As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pnlVirtualMath As System.Windows.Forms.Panel
    Friend WithEvents txtDisplayName As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UiBtnOK = New Janus.Windows.EditControls.UIButton
        Me.UiBtnCancel = New Janus.Windows.EditControls.UIButton
        Me.UiCheckDisplayButton = New Janus.Windows.EditControls.UICheckBox
        Me.UiCmbType = New Janus.Windows.EditControls.UIComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtCaption = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.UiCmbField = New Janus.Windows.EditControls.UIComboBox
        Me.uiBtnDetailsACT = New Janus.Windows.EditControls.UIButton
        Me.uiBtnDetails = New Janus.Windows.EditControls.UIButton
        Me.Label13 = New System.Windows.Forms.Label
        Me.UiCmbMathField = New Janus.Windows.EditControls.UIComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.UiCmbMath = New Janus.Windows.EditControls.UIComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.UiColorButton1 = New Janus.Windows.EditControls.UIColorButton
        Me.UiCmbGroup = New Janus.Windows.EditControls.UIComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.UiCmbCasing = New Janus.Windows.EditControls.UIComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.numMultiLineCaption = New Janus.Windows.GridEX.EditControls.IntegerUpDown
        Me.UiCmbFormat = New Janus.Windows.EditControls.UIComboBox
        Me.numDecimalFormat = New Janus.Windows.GridEX.EditControls.IntegerUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.numMultiLine = New Janus.Windows.GridEX.EditControls.IntegerUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.UsrPanelURLGallanex11 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.txtDisplayName = New Janus.Windows.GridEX.EditControls.EditBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex3 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtTagString = New Janus.Windows.GridEX.EditControls.EditBox
        Me.UsrPanelUrlGallanex4 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.UiButton1 = New Janus.Windows.EditControls.UIButton
        Me.pnlVirtualMath = New System.Windows.Forms.Panel
        Me.UsrPanelUrlGallanex5 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.cboMathDateEnd = New System.Windows.Forms.ComboBox
        Me.cboMathDateStart = New System.Windows.Forms.ComboBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.cboMathDatePart = New System.Windows.Forms.ComboBox
        Me.UsrPanelURLGallanex11.SuspendLayout()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.UsrPanelUrlGallanex3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.UsrPanelUrlGallanex4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlVirtualMath.SuspendLayout()
        Me.UsrPanelUrlGallanex5.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiBtnOK
        '
        Me.UiBtnOK.Location = New System.Drawing.Point(497, 10)
        Me.UiBtnOK.Name = "UiBtnOK"
        Me.UiBtnOK.Size = New System.Drawing.Size(90, 30)
        Me.UiBtnOK.TabIndex = 1
        Me.UiBtnOK.Text = "&OK"
        '
        'UiBtnCancel
        '
        Me.UiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UiBtnCancel.Location = New System.Drawing.Point(593, 10)
        Me.UiBtnCancel.Name = "UiBtnCancel"
        Me.UiBtnCancel.Size = New System.Drawing.Size(90, 30)
        Me.UiBtnCancel.TabIndex = 0
        Me.UiBtnCancel.Text = "&Cancel"
        '
        'UiCheckDisplayButton
        '
        Me.UiCheckDisplayButton.BackColor = System.Drawing.Color.Transparent
        Me.UiCheckDisplayButton.Location = New System.Drawing.Point(198, 111)
        Me.UiCheckDisplayButton.Name = "UiCheckDisplayButton"
        Me.UiCheckDisplayButton.Size = New System.Drawing.Size(111, 23)
        Me.UiCheckDisplayButton.TabIndex = 2
        Me.UiCheckDisplayButton.Text = "Edit button."
        '
        'UiCmbType
        '
        Me.UiCmbType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCmbType.Location = New System.Drawing.Point(103, 112)
        Me.UiCmbType.Name = "UiCmbType"
        Me.UiCmbType.Size = New System.Drawing.Size(90, 21)
        Me.UiCmbType.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(31, 112)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(71, 18)
        Me.Label12.TabIndex = 68
        Me.Label12.Text = "Type:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCaption
        '
        Me.txtCaption.BackColor = System.Drawing.Color.White
        Me.txtCaption.Location = New System.Drawing.Point(103, 33)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(208, 21)
        Me.txtCaption.TabIndex = 0
        Me.txtCaption.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(10, 87)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(92, 19)
        Me.Label11.TabIndex = 65
        Me.Label11.Text = "Data Member:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(16, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 18)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Caption:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiCmbField
        '
        Me.UiCmbField.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCmbField.Enabled = False
        Me.UiCmbField.Location = New System.Drawing.Point(103, 86)
        Me.UiCmbField.Name = "UiCmbField"
        Me.UiCmbField.Size = New System.Drawing.Size(208, 21)
        Me.UiCmbField.TabIndex = 1
        '
        'uiBtnDetailsACT
        '
        Me.uiBtnDetailsACT.Location = New System.Drawing.Point(221, 4)
        Me.uiBtnDetailsACT.Name = "uiBtnDetailsACT"
        Me.uiBtnDetailsACT.Size = New System.Drawing.Size(86, 24)
        Me.uiBtnDetailsACT.TabIndex = 3
        Me.uiBtnDetailsACT.Text = "ACT Field..."
        Me.uiBtnDetailsACT.Visible = False
        '
        'uiBtnDetails
        '
        Me.uiBtnDetails.Location = New System.Drawing.Point(20, 10)
        Me.uiBtnDetails.Name = "uiBtnDetails"
        Me.uiBtnDetails.Size = New System.Drawing.Size(87, 30)
        Me.uiBtnDetails.TabIndex = 2
        Me.uiBtnDetails.Text = "Advanced..."
        Me.uiBtnDetails.Visible = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(15, 66)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(61, 16)
        Me.Label13.TabIndex = 63
        Me.Label13.Text = "Copy Into:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiCmbMathField
        '
        Me.UiCmbMathField.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCmbMathField.Location = New System.Drawing.Point(81, 64)
        Me.UiCmbMathField.Name = "UiCmbMathField"
        Me.UiCmbMathField.Size = New System.Drawing.Size(223, 21)
        Me.UiCmbMathField.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(15, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 16)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "Type:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiCmbMath
        '
        Me.UiCmbMath.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCmbMath.Location = New System.Drawing.Point(81, 38)
        Me.UiCmbMath.Name = "UiCmbMath"
        Me.UiCmbMath.Size = New System.Drawing.Size(223, 21)
        Me.UiCmbMath.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(10, 64)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 17)
        Me.Label10.TabIndex = 69
        Me.Label10.Text = "Cell Height:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(14, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 21)
        Me.Label7.TabIndex = 68
        Me.Label7.Text = "Color:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UiColorButton1
        '
        '
        '
        '
        Me.UiColorButton1.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
        Me.UiColorButton1.ColorPicker.Location = New System.Drawing.Point(0, 0)
        Me.UiColorButton1.ColorPicker.Name = ""
        Me.UiColorButton1.ColorPicker.Size = New System.Drawing.Size(100, 100)
        Me.UiColorButton1.ColorPicker.TabIndex = 0
        Me.UiColorButton1.Location = New System.Drawing.Point(89, 40)
        Me.UiColorButton1.Name = "UiColorButton1"
        Me.UiColorButton1.Size = New System.Drawing.Size(218, 24)
        Me.UiColorButton1.TabIndex = 67
        Me.UiColorButton1.Text = "UiColorButton1"
        '
        'UiCmbGroup
        '
        Me.UiCmbGroup.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCmbGroup.Location = New System.Drawing.Point(89, 112)
        Me.UiCmbGroup.Name = "UiCmbGroup"
        Me.UiCmbGroup.Size = New System.Drawing.Size(218, 21)
        Me.UiCmbGroup.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(14, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 18)
        Me.Label8.TabIndex = 61
        Me.Label8.Text = "Grouping:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiCmbCasing
        '
        Me.UiCmbCasing.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCmbCasing.Location = New System.Drawing.Point(89, 86)
        Me.UiCmbCasing.Name = "UiCmbCasing"
        Me.UiCmbCasing.Size = New System.Drawing.Size(218, 21)
        Me.UiCmbCasing.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(28, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 16)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "Casing:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(10, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 19)
        Me.Label6.TabIndex = 47
        Me.Label6.Text = "Data Type:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numMultiLineCaption
        '
        Me.numMultiLineCaption.Location = New System.Drawing.Point(263, 60)
        Me.numMultiLineCaption.Maximum = 3
        Me.numMultiLineCaption.Minimum = 1
        Me.numMultiLineCaption.Name = "numMultiLineCaption"
        Me.numMultiLineCaption.Size = New System.Drawing.Size(44, 21)
        Me.numMultiLineCaption.TabIndex = 4
        Me.numMultiLineCaption.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numMultiLineCaption.Value = 1
        '
        'UiCmbFormat
        '
        Me.UiCmbFormat.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCmbFormat.Location = New System.Drawing.Point(89, 34)
        Me.UiCmbFormat.Name = "UiCmbFormat"
        Me.UiCmbFormat.Size = New System.Drawing.Size(109, 21)
        Me.UiCmbFormat.TabIndex = 2
        '
        'numDecimalFormat
        '
        Me.numDecimalFormat.Location = New System.Drawing.Point(263, 35)
        Me.numDecimalFormat.Maximum = 9
        Me.numDecimalFormat.Name = "numDecimalFormat"
        Me.numDecimalFormat.Size = New System.Drawing.Size(44, 21)
        Me.numDecimalFormat.TabIndex = 3
        Me.numDecimalFormat.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numDecimalFormat.Value = 2
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(204, 35)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 21)
        Me.Label9.TabIndex = 63
        Me.Label9.Text = "Decimal:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'numMultiLine
        '
        Me.numMultiLine.Location = New System.Drawing.Point(89, 60)
        Me.numMultiLine.Name = "numMultiLine"
        Me.numMultiLine.Size = New System.Drawing.Size(109, 21)
        Me.numMultiLine.TabIndex = 3
        Me.numMultiLine.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        Me.numMultiLine.Value = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(210, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 18)
        Me.Label1.TabIndex = 65
        Me.Label1.Text = "Header:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UsrPanelURLGallanex11
        '
        Me.UsrPanelURLGallanex11.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPanelURLGallanex11.Controls.Add(Me.txtDisplayName)
        Me.UsrPanelURLGallanex11.Controls.Add(Me.Label2)
        Me.UsrPanelURLGallanex11.Controls.Add(Me.UiCheckDisplayButton)
        Me.UsrPanelURLGallanex11.Controls.Add(Me.UiCmbField)
        Me.UsrPanelURLGallanex11.Controls.Add(Me.txtCaption)
        Me.UsrPanelURLGallanex11.Controls.Add(Me.UiCmbType)
        Me.UsrPanelURLGallanex11.Controls.Add(Me.Label11)
        Me.UsrPanelURLGallanex11.Controls.Add(Me.Label3)
        Me.UsrPanelURLGallanex11.Controls.Add(Me.Label12)
        Me.UsrPanelURLGallanex11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelURLGallanex11.Location = New System.Drawing.Point(9, 39)
        Me.UsrPanelURLGallanex11.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelURLGallanex11.Name = "UsrPanelURLGallanex11"
        Me.UsrPanelURLGallanex11.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelURLGallanex11.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelURLGallanex11.PanelShowHelp = False
        Me.UsrPanelURLGallanex11.PanelShowVideo = False
        Me.UsrPanelURLGallanex11.PanelTitle = "Column Data"
        Me.UsrPanelURLGallanex11.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelURLGallanex11.Size = New System.Drawing.Size(327, 142)
        Me.UsrPanelURLGallanex11.TabIndex = 161
        '
        'txtDisplayName
        '
        Me.txtDisplayName.BackColor = System.Drawing.Color.White
        Me.txtDisplayName.Enabled = False
        Me.txtDisplayName.Location = New System.Drawing.Point(103, 59)
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.ReadOnly = True
        Me.txtDisplayName.Size = New System.Drawing.Size(208, 21)
        Me.txtDisplayName.TabIndex = 69
        Me.txtDisplayName.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(4, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 18)
        Me.Label2.TabIndex = 70
        Me.Label2.Text = "Display Name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.UiCmbFormat)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label1)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.numDecimalFormat)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label9)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.numMultiLine)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.UiCmbCasing)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.numMultiLineCaption)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.UiCmbGroup)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label10)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label6)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label8)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label5)
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(356, 39)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Formatting"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(327, 141)
        Me.UsrPanelUrlGallanex1.TabIndex = 162
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.UiColorButton1)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBtnDetailsACT)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label7)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(356, 219)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Column Color"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(327, 74)
        Me.UsrPanelUrlGallanex2.TabIndex = 164
        '
        'UsrPanelUrlGallanex3
        '
        Me.UsrPanelUrlGallanex3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.UiCmbMath)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.UiCmbMathField)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.Label13)
        Me.UsrPanelUrlGallanex3.Controls.Add(Me.Label4)
        Me.UsrPanelUrlGallanex3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex3.Location = New System.Drawing.Point(9, 196)
        Me.UsrPanelUrlGallanex3.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex3.Name = "UsrPanelUrlGallanex3"
        Me.UsrPanelUrlGallanex3.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex3.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex3.PanelShowHelp = False
        Me.UsrPanelUrlGallanex3.PanelShowVideo = False
        Me.UsrPanelUrlGallanex3.PanelTitle = "Math Functions"
        Me.UsrPanelUrlGallanex3.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex3.Size = New System.Drawing.Size(327, 97)
        Me.UsrPanelUrlGallanex3.TabIndex = 163
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.uiBtnDetails)
        Me.Panel1.Controls.Add(Me.UiBtnCancel)
        Me.Panel1.Controls.Add(Me.UiBtnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 489)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(694, 50)
        Me.Panel1.TabIndex = 165
        '
        'txtTagString
        '
        Me.txtTagString.Location = New System.Drawing.Point(159, 89)
        Me.txtTagString.Name = "txtTagString"
        Me.txtTagString.Size = New System.Drawing.Size(472, 21)
        Me.txtTagString.TabIndex = 69
        Me.txtTagString.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        '
        'UsrPanelUrlGallanex4
        '
        Me.UsrPanelUrlGallanex4.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.Panel3)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.UiButton1)
        Me.UsrPanelUrlGallanex4.Controls.Add(Me.pnlVirtualMath)
        Me.UsrPanelUrlGallanex4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrPanelUrlGallanex4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex4.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex4.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex4.Name = "UsrPanelUrlGallanex4"
        Me.UsrPanelUrlGallanex4.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex4.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex4.PanelShowHelp = False
        Me.UsrPanelUrlGallanex4.PanelShowVideo = False
        Me.UsrPanelUrlGallanex4.PanelTitle = "Customize Column"
        Me.UsrPanelUrlGallanex4.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex4.Size = New System.Drawing.Size(694, 489)
        Me.UsrPanelUrlGallanex4.TabIndex = 165
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.UsrPanelURLGallanex11)
        Me.Panel3.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.Panel3.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.Panel3.Controls.Add(Me.UsrPanelUrlGallanex3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(1, 1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(692, 337)
        Me.Panel3.TabIndex = 166
        '
        'UiButton1
        '
        Me.UiButton1.Location = New System.Drawing.Point(221, 4)
        Me.UiButton1.Name = "UiButton1"
        Me.UiButton1.Size = New System.Drawing.Size(86, 24)
        Me.UiButton1.TabIndex = 3
        Me.UiButton1.Text = "ACT Field..."
        Me.UiButton1.Visible = False
        '
        'pnlVirtualMath
        '
        Me.pnlVirtualMath.Controls.Add(Me.UsrPanelUrlGallanex5)
        Me.pnlVirtualMath.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlVirtualMath.Location = New System.Drawing.Point(1, 338)
        Me.pnlVirtualMath.Name = "pnlVirtualMath"
        Me.pnlVirtualMath.Size = New System.Drawing.Size(692, 151)
        Me.pnlVirtualMath.TabIndex = 165
        Me.pnlVirtualMath.Visible = False
        '
        'UsrPanelUrlGallanex5
        '
        Me.UsrPanelUrlGallanex5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.cboMathDateEnd)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.cboMathDateStart)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.RadioButton2)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.txtTagString)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.RadioButton1)
        Me.UsrPanelUrlGallanex5.Controls.Add(Me.cboMathDatePart)
        Me.UsrPanelUrlGallanex5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex5.Location = New System.Drawing.Point(8, 15)
        Me.UsrPanelUrlGallanex5.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex5.Name = "UsrPanelUrlGallanex5"
        Me.UsrPanelUrlGallanex5.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex5.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex5.PanelShowHelp = False
        Me.UsrPanelUrlGallanex5.PanelShowVideo = False
        Me.UsrPanelUrlGallanex5.PanelTitle = "Virtual Math Functions"
        Me.UsrPanelUrlGallanex5.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex5.Size = New System.Drawing.Size(674, 119)
        Me.UsrPanelUrlGallanex5.TabIndex = 164
        '
        'cboMathDateEnd
        '
        Me.cboMathDateEnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMathDateEnd.FormattingEnabled = True
        Me.cboMathDateEnd.Location = New System.Drawing.Point(454, 34)
        Me.cboMathDateEnd.Name = "cboMathDateEnd"
        Me.cboMathDateEnd.Size = New System.Drawing.Size(113, 23)
        Me.cboMathDateEnd.TabIndex = 74
        '
        'cboMathDateStart
        '
        Me.cboMathDateStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMathDateStart.FormattingEnabled = True
        Me.cboMathDateStart.Location = New System.Drawing.Point(303, 34)
        Me.cboMathDateStart.Name = "cboMathDateStart"
        Me.cboMathDateStart.Size = New System.Drawing.Size(113, 23)
        Me.cboMathDateStart.TabIndex = 73
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(18, 60)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(105, 19)
        Me.RadioButton2.TabIndex = 72
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Date Calculate"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(18, 35)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(110, 19)
        Me.RadioButton1.TabIndex = 71
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Date Difference"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'cboMathDatePart
        '
        Me.cboMathDatePart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMathDatePart.FormattingEnabled = True
        Me.cboMathDatePart.Items.AddRange(New Object() {"year", "quarter", "month", "dayofyear", "day", "week", "weekday", "hour", "minute", "second", "millisecond", "microsecond", "nanosecond"})
        Me.cboMathDatePart.Location = New System.Drawing.Point(159, 35)
        Me.cboMathDatePart.Name = "cboMathDatePart"
        Me.cboMathDatePart.Size = New System.Drawing.Size(113, 23)
        Me.cboMathDatePart.TabIndex = 70
        '
        'frmSelectColumnEdit
        '
        Me.AcceptButton = Me.UiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.UiBtnCancel
        Me.ClientSize = New System.Drawing.Size(694, 539)
        Me.Controls.Add(Me.UsrPanelUrlGallanex4)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectColumnEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Column"
        Me.UsrPanelURLGallanex11.ResumeLayout(False)
        Me.UsrPanelURLGallanex11.PerformLayout()
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.PerformLayout()
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.pnlVirtualMath.ResumeLayout(False)
        Me.UsrPanelUrlGallanex5.ResumeLayout(False)
        Me.UsrPanelUrlGallanex5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiBtnDetails As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCaption As Janus.Windows.GridEX.EditControls.EditBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UiCmbFormat As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiCmbMath As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiCmbCasing As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiBtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnCancel As Janus.Windows.EditControls.UIButton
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
    Friend WithEvents UiCheckDisplayButton As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
