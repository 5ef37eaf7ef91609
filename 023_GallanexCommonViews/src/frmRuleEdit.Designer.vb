<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRuleEdit
    Inherits System.Windows.Forms.Form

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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRuleEdit))
    Me.lstQueriesContacts = New System.Windows.Forms.CheckedListBox()
    Me.btnQueryDeleteContact = New Janus.Windows.EditControls.UIButton()
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    Me.btnQueryEditContact = New Janus.Windows.EditControls.UIButton()
    Me.btnQueryNewContact = New Janus.Windows.EditControls.UIButton()
    Me.uiBtnPosition = New Janus.Windows.EditControls.UIButton()
    Me.UiColorButton = New Janus.Windows.EditControls.UIColorButton()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.txtName = New System.Windows.Forms.TextBox()
    Me.chkIsEnabled = New System.Windows.Forms.CheckBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.numTillFade = New System.Windows.Forms.NumericUpDown()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.uibtnAdvancedEditor = New Janus.Windows.EditControls.UIButton()
    Me.pnlMenubar = New System.Windows.Forms.Panel()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.grpBackground = New DevComponents.DotNetBar.Controls.GroupPanel()
    Me.pnlFill = New System.Windows.Forms.Panel()
    Me.rtfValue1 = New Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex()
    Me.pnlBottom = New System.Windows.Forms.Panel()
    Me.lblResizeMe = New System.Windows.Forms.Label()
    Me.pnlShadow = New System.Windows.Forms.Panel()
    Me.uiBtnSave = New Janus.Windows.EditControls.UIButton()
    Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
    Me.dtExpires = New Gallanex.Common.Classes.CustomControls.CalendarComboGallanex()
    Me.cboApplyEntity = New System.Windows.Forms.ComboBox()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.numTop = New System.Windows.Forms.NumericUpDown()
    Me.numLeft = New System.Windows.Forms.NumericUpDown()
    Me.numHeight = New System.Windows.Forms.NumericUpDown()
    Me.numWidth = New System.Windows.Forms.NumericUpDown()
    Me.GroupControl10 = New DevExpress.XtraEditors.GroupControl()
    Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
    Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
    Me.Panel1 = New System.Windows.Forms.Panel()
    CType(Me.numTillFade, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnlMenubar.SuspendLayout()
    Me.grpBackground.SuspendLayout()
    Me.pnlFill.SuspendLayout()
    Me.pnlBottom.SuspendLayout()
    CType(Me.numTop, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.numLeft, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.numHeight, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.numWidth, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GroupControl10, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupControl10.SuspendLayout()
    CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupControl2.SuspendLayout()
    CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupControl3.SuspendLayout()
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'lstQueriesContacts
    '
    Me.lstQueriesContacts.FormattingEnabled = True
    Me.lstQueriesContacts.Location = New System.Drawing.Point(42, 73)
    Me.lstQueriesContacts.Name = "lstQueriesContacts"
    Me.lstQueriesContacts.Size = New System.Drawing.Size(263, 124)
    Me.lstQueriesContacts.TabIndex = 3
    '
    'btnQueryDeleteContact
    '
    Me.btnQueryDeleteContact.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnQueryDeleteContact.ImageKey = "Delete.bmp"
    Me.btnQueryDeleteContact.ImageList = Me.ImageList1
    Me.btnQueryDeleteContact.Location = New System.Drawing.Point(236, 36)
    Me.btnQueryDeleteContact.Name = "btnQueryDeleteContact"
    Me.btnQueryDeleteContact.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
    Me.btnQueryDeleteContact.OfficeCustomColor = System.Drawing.Color.White
    Me.btnQueryDeleteContact.Size = New System.Drawing.Size(69, 28)
    Me.btnQueryDeleteContact.TabIndex = 2
    Me.btnQueryDeleteContact.Text = "Delete"
    '
    'ImageList1
    '
    Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
    Me.ImageList1.Images.SetKeyName(0, "new.bmp")
    Me.ImageList1.Images.SetKeyName(1, "Delete.bmp")
    Me.ImageList1.Images.SetKeyName(2, "Copy.bmp")
    Me.ImageList1.Images.SetKeyName(3, "print_Save.bmp")
    Me.ImageList1.Images.SetKeyName(4, "print_SaveClose.bmp")
    Me.ImageList1.Images.SetKeyName(5, "Blank.bmp")
    Me.ImageList1.Images.SetKeyName(6, "CheckBox_ON_Blue_NoBorder.bmp")
    Me.ImageList1.Images.SetKeyName(7, "ACT_act.bmp")
    Me.ImageList1.Images.SetKeyName(8, "Edit.jpg")
    '
    'btnQueryEditContact
    '
    Me.btnQueryEditContact.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnQueryEditContact.ImageKey = "Edit.jpg"
    Me.btnQueryEditContact.ImageList = Me.ImageList1
    Me.btnQueryEditContact.Location = New System.Drawing.Point(162, 36)
    Me.btnQueryEditContact.Name = "btnQueryEditContact"
    Me.btnQueryEditContact.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
    Me.btnQueryEditContact.OfficeCustomColor = System.Drawing.Color.White
    Me.btnQueryEditContact.Size = New System.Drawing.Size(68, 28)
    Me.btnQueryEditContact.TabIndex = 1
    Me.btnQueryEditContact.Text = "Edit"
    '
    'btnQueryNewContact
    '
    Me.btnQueryNewContact.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnQueryNewContact.ImageKey = "new.bmp"
    Me.btnQueryNewContact.ImageList = Me.ImageList1
    Me.btnQueryNewContact.Location = New System.Drawing.Point(42, 36)
    Me.btnQueryNewContact.Name = "btnQueryNewContact"
    Me.btnQueryNewContact.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
    Me.btnQueryNewContact.OfficeCustomColor = System.Drawing.Color.White
    Me.btnQueryNewContact.Size = New System.Drawing.Size(114, 28)
    Me.btnQueryNewContact.TabIndex = 0
    Me.btnQueryNewContact.Text = "New Condition"
    '
    'uiBtnPosition
    '
    Me.uiBtnPosition.BackColor = System.Drawing.SystemColors.ControlLight
    Me.uiBtnPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.uiBtnPosition.Location = New System.Drawing.Point(191, 326)
    Me.uiBtnPosition.Name = "uiBtnPosition"
    Me.uiBtnPosition.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
    Me.uiBtnPosition.OfficeCustomColor = System.Drawing.Color.White
    Me.uiBtnPosition.Size = New System.Drawing.Size(135, 30)
    Me.uiBtnPosition.TabIndex = 211
    Me.uiBtnPosition.Text = "Test Position and Size"
    '
    'UiColorButton
    '
    Me.UiColorButton.ColorPicker.BorderStyle = Janus.Windows.UI.BorderStyle.None
    Me.UiColorButton.ColorPicker.Location = New System.Drawing.Point(0, 0)
    Me.UiColorButton.ColorPicker.Name = ""
    Me.UiColorButton.ColorPicker.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
    Me.UiColorButton.ColorPicker.OfficeCustomColor = System.Drawing.Color.White
    Me.UiColorButton.ColorPicker.SelectedColor = System.Drawing.Color.LightBlue
    Me.UiColorButton.ColorPicker.Size = New System.Drawing.Size(100, 100)
    Me.UiColorButton.ColorPicker.TabIndex = 0
    Me.UiColorButton.ColorPicker.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeXP
    Me.UiColorButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.UiColorButton.Location = New System.Drawing.Point(79, 326)
    Me.UiColorButton.Name = "UiColorButton"
    Me.UiColorButton.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
    Me.UiColorButton.OfficeCustomColor = System.Drawing.Color.White
    Me.UiColorButton.SelectedColor = System.Drawing.Color.LightBlue
    Me.UiColorButton.Size = New System.Drawing.Size(106, 30)
    Me.UiColorButton.TabIndex = 212
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label2.Location = New System.Drawing.Point(39, 41)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(38, 13)
    Me.Label2.TabIndex = 4
    Me.Label2.Text = "Name:"
    '
    'txtName
    '
    Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtName.Location = New System.Drawing.Point(81, 38)
    Me.txtName.Name = "txtName"
    Me.txtName.Size = New System.Drawing.Size(214, 21)
    Me.txtName.TabIndex = 0
    '
    'chkIsEnabled
    '
    Me.chkIsEnabled.AutoSize = True
    Me.chkIsEnabled.Location = New System.Drawing.Point(82, 72)
    Me.chkIsEnabled.Name = "chkIsEnabled"
    Me.chkIsEnabled.Size = New System.Drawing.Size(90, 17)
    Me.chkIsEnabled.TabIndex = 3
    Me.chkIsEnabled.Text = "Rule is active"
    Me.chkIsEnabled.UseVisualStyleBackColor = True
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label3.Location = New System.Drawing.Point(84, 280)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(73, 13)
    Me.Label3.TabIndex = 6
    Me.Label3.Text = "Fade out after"
    '
    'numTillFade
    '
    Me.numTillFade.Location = New System.Drawing.Point(162, 274)
    Me.numTillFade.Name = "numTillFade"
    Me.numTillFade.Size = New System.Drawing.Size(38, 20)
    Me.numTillFade.TabIndex = 2
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.ForeColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label6.Location = New System.Drawing.Point(31, 103)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(44, 13)
    Me.Label6.TabIndex = 5
    Me.Label6.Text = "Expires:"
    '
    'uibtnAdvancedEditor
    '
    Me.uibtnAdvancedEditor.BackColor = System.Drawing.SystemColors.ControlLight
    Me.uibtnAdvancedEditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.uibtnAdvancedEditor.Location = New System.Drawing.Point(333, 326)
    Me.uibtnAdvancedEditor.Name = "uibtnAdvancedEditor"
    Me.uibtnAdvancedEditor.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
    Me.uibtnAdvancedEditor.OfficeCustomColor = System.Drawing.Color.White
    Me.uibtnAdvancedEditor.Size = New System.Drawing.Size(106, 30)
    Me.uibtnAdvancedEditor.TabIndex = 213
    Me.uibtnAdvancedEditor.Text = "Insert merge field"
    '
    'pnlMenubar
    '
    Me.pnlMenubar.BackColor = System.Drawing.SystemColors.GradientActiveCaption
    Me.pnlMenubar.Controls.Add(Me.Label1)
    Me.pnlMenubar.Location = New System.Drawing.Point(79, 87)
    Me.pnlMenubar.Name = "pnlMenubar"
    Me.pnlMenubar.Size = New System.Drawing.Size(360, 22)
    Me.pnlMenubar.TabIndex = 216
    '
    'Label1
    '
    Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label1.Location = New System.Drawing.Point(336, 2)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(18, 19)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "X"
    '
    'grpBackground
    '
    Me.grpBackground.CanvasColor = System.Drawing.SystemColors.Control
    Me.grpBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
    Me.grpBackground.Controls.Add(Me.pnlFill)
    Me.grpBackground.Controls.Add(Me.pnlBottom)
    Me.grpBackground.Location = New System.Drawing.Point(79, 108)
    Me.grpBackground.Name = "grpBackground"
    Me.grpBackground.Size = New System.Drawing.Size(360, 151)
    '
    '
    '
    Me.grpBackground.Style.BackColor = System.Drawing.Color.AliceBlue
    Me.grpBackground.Style.BackColor2 = System.Drawing.Color.LightBlue
    Me.grpBackground.Style.BackColorGradientAngle = 90
    Me.grpBackground.Style.BorderBottomWidth = 1
    Me.grpBackground.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
    Me.grpBackground.Style.BorderLeftWidth = 1
    Me.grpBackground.Style.BorderRightWidth = 1
    Me.grpBackground.Style.BorderTopWidth = 1
    Me.grpBackground.Style.CornerDiameter = 4
    Me.grpBackground.Style.CornerTypeBottomLeft = DevComponents.DotNetBar.eCornerType.Rounded
    Me.grpBackground.Style.CornerTypeBottomRight = DevComponents.DotNetBar.eCornerType.Rounded
    Me.grpBackground.Style.CornerTypeTopLeft = DevComponents.DotNetBar.eCornerType.Square
    Me.grpBackground.Style.CornerTypeTopRight = DevComponents.DotNetBar.eCornerType.Square
    Me.grpBackground.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
    Me.grpBackground.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
    Me.grpBackground.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
    Me.grpBackground.TabIndex = 214
    '
    'pnlFill
    '
    Me.pnlFill.BackColor = System.Drawing.Color.Transparent
    Me.pnlFill.Controls.Add(Me.rtfValue1)
    Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnlFill.Location = New System.Drawing.Point(0, 0)
    Me.pnlFill.Margin = New System.Windows.Forms.Padding(30)
    Me.pnlFill.Name = "pnlFill"
    Me.pnlFill.Padding = New System.Windows.Forms.Padding(6)
    Me.pnlFill.Size = New System.Drawing.Size(360, 135)
    Me.pnlFill.TabIndex = 0
    '
    'rtfValue1
    '
    Me.rtfValue1.ACTBindable = True
    Me.rtfValue1.ACTField = ""
    Me.rtfValue1.ACTFieldDescriptor = Nothing
    Me.rtfValue1.ACTSecurity = ""
    Me.rtfValue1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.rtfValue1.EntityBindingSource = Nothing
    Me.rtfValue1.EntityBitMap = Nothing
    Me.rtfValue1.EntityDescriptor = Nothing
    Me.rtfValue1.EntityIcon = Nothing
    Me.rtfValue1.EntityList = Nothing
    Me.rtfValue1.EntityManager = Nothing
    Me.rtfValue1.EntityName = ""
    Me.rtfValue1.FieldDescriptor = Nothing
    Me.rtfValue1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Me.rtfValue1.FieldName = Nothing
    Me.rtfValue1.HostFramework = Nothing
    Me.rtfValue1.Tablename = Gallanex.Common.Classes.ACTData.ACTTableName.NOTSET
    Me.rtfValue1.InsertDocumentPath = ""
    Me.rtfValue1.isReadOnly = False
    Me.rtfValue1.Location = New System.Drawing.Point(6, 6)
    Me.rtfValue1.Name = "rtfValue1"
    Me.rtfValue1.SelectedFont = Nothing
    Me.rtfValue1.SelectFieldBracketLeft = "<"
    Me.rtfValue1.SelectFieldBracketRight = ">"
    Me.rtfValue1.SelectFields = False
    Me.rtfValue1.ExtenedToolbar = False
    Me.rtfValue1.Size = New System.Drawing.Size(343, 113)
    Me.rtfValue1.TabIndex = 0
    Me.rtfValue1.TextASC = ""
    Me.rtfValue1.TextRTF = resources.GetString("rtfValue1.TextRTF")
    Me.rtfValue1.ValueRTF = resources.GetString("rtfValue1.ValueRTF")
    Me.rtfValue1.ValueTXT = ""
    '
    'pnlBottom
    '
    Me.pnlBottom.BackColor = System.Drawing.Color.Transparent
    Me.pnlBottom.Controls.Add(Me.lblResizeMe)
    Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnlBottom.Location = New System.Drawing.Point(0, 135)
    Me.pnlBottom.Name = "pnlBottom"
    Me.pnlBottom.Size = New System.Drawing.Size(360, 16)
    Me.pnlBottom.TabIndex = 15
    '
    'lblResizeMe
    '
    Me.lblResizeMe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblResizeMe.Cursor = System.Windows.Forms.Cursors.SizeNWSE
    Me.lblResizeMe.Image = CType(resources.GetObject("lblResizeMe.Image"), System.Drawing.Image)
    Me.lblResizeMe.Location = New System.Drawing.Point(344, 0)
    Me.lblResizeMe.Name = "lblResizeMe"
    Me.lblResizeMe.Size = New System.Drawing.Size(16, 16)
    Me.lblResizeMe.TabIndex = 13
    '
    'pnlShadow
    '
    Me.pnlShadow.BackColor = System.Drawing.Color.Gainsboro
    Me.pnlShadow.Location = New System.Drawing.Point(84, 96)
    Me.pnlShadow.Name = "pnlShadow"
    Me.pnlShadow.Size = New System.Drawing.Size(360, 168)
    Me.pnlShadow.TabIndex = 215
    '
    'uiBtnSave
    '
    Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.uiBtnSave.ImageKey = "print_Save.bmp"
    Me.uiBtnSave.ImageVerticalAlignment = Janus.Windows.EditControls.ImageVerticalAlignment.Near
    Me.uiBtnSave.Location = New System.Drawing.Point(654, 15)
    Me.uiBtnSave.Name = "uiBtnSave"
    Me.uiBtnSave.Size = New System.Drawing.Size(115, 36)
    Me.uiBtnSave.TabIndex = 218
    Me.uiBtnSave.Text = "&OK"
    '
    'uiBtnCancel
    '
    Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.uiBtnCancel.ImageKey = "print_Save.bmp"
    Me.uiBtnCancel.ImageVerticalAlignment = Janus.Windows.EditControls.ImageVerticalAlignment.Near
    Me.uiBtnCancel.Location = New System.Drawing.Point(775, 15)
    Me.uiBtnCancel.Name = "uiBtnCancel"
    Me.uiBtnCancel.Size = New System.Drawing.Size(115, 36)
    Me.uiBtnCancel.TabIndex = 219
    Me.uiBtnCancel.Text = "Cancel"
    '
    'dtExpires
    '
    Me.dtExpires.ACTBindable = True
    Me.dtExpires.ACTField = ""
    Me.dtExpires.ACTFieldDescriptor = Nothing
    Me.dtExpires.ACTSecurity = ""
    Me.dtExpires.DateFormat = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtExpires.DateValue = CType(resources.GetObject("dtExpires.DateValue"), Object)
    Me.dtExpires.DropDownCalendar = ""
    Me.dtExpires.EntityBindingSource = Nothing
    Me.dtExpires.EntityBitMap = Nothing
    Me.dtExpires.EntityDescriptor = Nothing
    Me.dtExpires.EntityIcon = Nothing
    Me.dtExpires.EntityList = Nothing
    Me.dtExpires.EntityManager = Nothing
    Me.dtExpires.EntityName = ""
    Me.dtExpires.FieldDescriptor = Nothing
    Me.dtExpires.Format = Nothing
    Me.dtExpires.HostFramework = Nothing
    Me.dtExpires.isEnabled = True
    Me.dtExpires.IsReadOnly = False
    Me.dtExpires.isVisible = True
    Me.dtExpires.Location = New System.Drawing.Point(82, 103)
    Me.dtExpires.Name = "dtExpires"
    Me.dtExpires.Padding = New System.Windows.Forms.Padding(3)
    Me.dtExpires.ShowAgeFormat = ""
    Me.dtExpires.Size = New System.Drawing.Size(120, 21)
    Me.dtExpires.TabIndex = 11
    Me.dtExpires.Tooltip = ""
    Me.dtExpires.Transparent = System.Drawing.Color.Empty
    Me.dtExpires.Value = Nothing
    '
    'cboApplyEntity
    '
    Me.cboApplyEntity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboApplyEntity.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cboApplyEntity.FormattingEnabled = True
    Me.cboApplyEntity.Items.AddRange(New Object() {"Contacts", "Companies", "Groups", "Opportunities"})
    Me.cboApplyEntity.Location = New System.Drawing.Point(82, 137)
    Me.cboApplyEntity.Name = "cboApplyEntity"
    Me.cboApplyEntity.Size = New System.Drawing.Size(223, 21)
    Me.cboApplyEntity.TabIndex = 7
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.ForeColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label10.Location = New System.Drawing.Point(35, 72)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(40, 13)
    Me.Label10.TabIndex = 10
    Me.Label10.Text = "Status:"
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.ForeColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label9.Location = New System.Drawing.Point(23, 140)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(56, 13)
    Me.Label9.TabIndex = 8
    Me.Label9.Text = "Applies to:"
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.ForeColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label11.Location = New System.Drawing.Point(203, 280)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(50, 13)
    Me.Label11.TabIndex = 11
    Me.Label11.Text = "seconds."
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.ForeColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label8.Location = New System.Drawing.Point(321, 282)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(61, 13)
    Me.Label8.TabIndex = 223
    Me.Label8.Text = "Note Width"
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.ForeColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label7.Location = New System.Drawing.Point(457, 219)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(64, 13)
    Me.Label7.TabIndex = 222
    Me.Label7.Text = "Note Height"
    '
    'Label5
    '
    Me.Label5.ForeColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label5.Location = New System.Drawing.Point(15, 117)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(48, 41)
    Me.Label5.TabIndex = 221
    Me.Label5.Text = "Location from left side"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.ForeColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label4.Location = New System.Drawing.Point(132, 58)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(89, 13)
    Me.Label4.TabIndex = 7
    Me.Label4.Text = "Location from top"
    '
    'numTop
    '
    Me.numTop.Increment = New Decimal(New Integer() {10, 0, 0, 0})
    Me.numTop.Location = New System.Drawing.Point(79, 54)
    Me.numTop.Maximum = New Decimal(New Integer() {1200, 0, 0, 0})
    Me.numTop.Name = "numTop"
    Me.numTop.Size = New System.Drawing.Size(49, 20)
    Me.numTop.TabIndex = 219
    Me.numTop.Value = New Decimal(New Integer() {200, 0, 0, 0})
    '
    'numLeft
    '
    Me.numLeft.Increment = New Decimal(New Integer() {10, 0, 0, 0})
    Me.numLeft.Location = New System.Drawing.Point(14, 90)
    Me.numLeft.Maximum = New Decimal(New Integer() {1200, 0, 0, 0})
    Me.numLeft.Name = "numLeft"
    Me.numLeft.Size = New System.Drawing.Size(49, 20)
    Me.numLeft.TabIndex = 220
    Me.numLeft.Value = New Decimal(New Integer() {200, 0, 0, 0})
    '
    'numHeight
    '
    Me.numHeight.Increment = New Decimal(New Integer() {10, 0, 0, 0})
    Me.numHeight.Location = New System.Drawing.Point(460, 238)
    Me.numHeight.Maximum = New Decimal(New Integer() {1200, 0, 0, 0})
    Me.numHeight.Name = "numHeight"
    Me.numHeight.Size = New System.Drawing.Size(49, 20)
    Me.numHeight.TabIndex = 218
    Me.numHeight.Value = New Decimal(New Integer() {250, 0, 0, 0})
    '
    'numWidth
    '
    Me.numWidth.Increment = New Decimal(New Integer() {10, 0, 0, 0})
    Me.numWidth.Location = New System.Drawing.Point(390, 278)
    Me.numWidth.Maximum = New Decimal(New Integer() {1200, 0, 0, 0})
    Me.numWidth.Name = "numWidth"
    Me.numWidth.Size = New System.Drawing.Size(49, 20)
    Me.numWidth.TabIndex = 217
    Me.numWidth.Value = New Decimal(New Integer() {400, 0, 0, 0})
    '
    'GroupControl10
    '
    Me.GroupControl10.Controls.Add(Me.dtExpires)
    Me.GroupControl10.Controls.Add(Me.txtName)
    Me.GroupControl10.Controls.Add(Me.cboApplyEntity)
    Me.GroupControl10.Controls.Add(Me.Label6)
    Me.GroupControl10.Controls.Add(Me.Label10)
    Me.GroupControl10.Controls.Add(Me.chkIsEnabled)
    Me.GroupControl10.Controls.Add(Me.Label2)
    Me.GroupControl10.Controls.Add(Me.Label9)
    Me.GroupControl10.Location = New System.Drawing.Point(12, 12)
    Me.GroupControl10.Name = "GroupControl10"
    Me.GroupControl10.Size = New System.Drawing.Size(331, 176)
    Me.GroupControl10.TabIndex = 227
    Me.GroupControl10.Text = "Name and status"
    '
    'GroupControl2
    '
    Me.GroupControl2.Controls.Add(Me.btnQueryNewContact)
    Me.GroupControl2.Controls.Add(Me.lstQueriesContacts)
    Me.GroupControl2.Controls.Add(Me.btnQueryEditContact)
    Me.GroupControl2.Controls.Add(Me.btnQueryDeleteContact)
    Me.GroupControl2.Location = New System.Drawing.Point(12, 204)
    Me.GroupControl2.Name = "GroupControl2"
    Me.GroupControl2.Size = New System.Drawing.Size(331, 206)
    Me.GroupControl2.TabIndex = 228
    Me.GroupControl2.Text = "Conditions when to popup"
    '
    'GroupControl3
    '
    Me.GroupControl3.Controls.Add(Me.Label8)
    Me.GroupControl3.Controls.Add(Me.numTop)
    Me.GroupControl3.Controls.Add(Me.Label11)
    Me.GroupControl3.Controls.Add(Me.uiBtnPosition)
    Me.GroupControl3.Controls.Add(Me.Label7)
    Me.GroupControl3.Controls.Add(Me.UiColorButton)
    Me.GroupControl3.Controls.Add(Me.Label5)
    Me.GroupControl3.Controls.Add(Me.Label4)
    Me.GroupControl3.Controls.Add(Me.grpBackground)
    Me.GroupControl3.Controls.Add(Me.numWidth)
    Me.GroupControl3.Controls.Add(Me.numLeft)
    Me.GroupControl3.Controls.Add(Me.uibtnAdvancedEditor)
    Me.GroupControl3.Controls.Add(Me.pnlMenubar)
    Me.GroupControl3.Controls.Add(Me.numHeight)
    Me.GroupControl3.Controls.Add(Me.numTillFade)
    Me.GroupControl3.Controls.Add(Me.Label3)
    Me.GroupControl3.Controls.Add(Me.pnlShadow)
    Me.GroupControl3.Location = New System.Drawing.Point(359, 12)
    Me.GroupControl3.Name = "GroupControl3"
    Me.GroupControl3.Size = New System.Drawing.Size(531, 398)
    Me.GroupControl3.TabIndex = 228
    Me.GroupControl3.Text = "Popup location and size"
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
    Me.Panel1.Controls.Add(Me.uiBtnCancel)
    Me.Panel1.Controls.Add(Me.uiBtnSave)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel1.Location = New System.Drawing.Point(0, 427)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(902, 63)
    Me.Panel1.TabIndex = 229
    '
    'frmRuleEdit
    '
    Me.AcceptButton = Me.uiBtnSave
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.CancelButton = Me.uiBtnCancel
    Me.ClientSize = New System.Drawing.Size(902, 490)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.GroupControl3)
    Me.Controls.Add(Me.GroupControl2)
    Me.Controls.Add(Me.GroupControl10)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmRuleEdit"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Smart Note Builder"
    CType(Me.numTillFade, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnlMenubar.ResumeLayout(False)
    Me.pnlMenubar.PerformLayout()
    Me.grpBackground.ResumeLayout(False)
    Me.pnlFill.ResumeLayout(False)
    Me.pnlBottom.ResumeLayout(False)
    CType(Me.numTop, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.numLeft, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.numHeight, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.numWidth, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GroupControl10, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupControl10.ResumeLayout(False)
    Me.GroupControl10.PerformLayout()
    CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupControl2.ResumeLayout(False)
    CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupControl3.ResumeLayout(False)
    Me.GroupControl3.PerformLayout()
    Me.Panel1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents lstQueriesContacts As System.Windows.Forms.CheckedListBox
  Friend WithEvents btnQueryDeleteContact As Janus.Windows.EditControls.UIButton
  Friend WithEvents btnQueryEditContact As Janus.Windows.EditControls.UIButton
  Friend WithEvents btnQueryNewContact As Janus.Windows.EditControls.UIButton
  Friend WithEvents uiBtnPosition As Janus.Windows.EditControls.UIButton
  Friend WithEvents UiColorButton As Janus.Windows.EditControls.UIColorButton
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents txtName As System.Windows.Forms.TextBox
  Friend WithEvents chkIsEnabled As System.Windows.Forms.CheckBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents numTillFade As System.Windows.Forms.NumericUpDown
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents uibtnAdvancedEditor As Janus.Windows.EditControls.UIButton
  Friend WithEvents pnlMenubar As System.Windows.Forms.Panel
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents grpBackground As DevComponents.DotNetBar.Controls.GroupPanel
  Friend WithEvents pnlFill As System.Windows.Forms.Panel
  Friend WithEvents rtfValue1 As Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex
  Friend WithEvents pnlBottom As System.Windows.Forms.Panel
  Friend WithEvents lblResizeMe As System.Windows.Forms.Label
  Friend WithEvents pnlShadow As System.Windows.Forms.Panel
  Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
  Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
  Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents numLeft As System.Windows.Forms.NumericUpDown
  Friend WithEvents numTop As System.Windows.Forms.NumericUpDown
  Friend WithEvents numHeight As System.Windows.Forms.NumericUpDown
  Friend WithEvents numWidth As System.Windows.Forms.NumericUpDown
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents cboApplyEntity As System.Windows.Forms.ComboBox
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents dtExpires As Gallanex.Common.Classes.CustomControls.CalendarComboGallanex
  Friend WithEvents GroupControl10 As DevExpress.XtraEditors.GroupControl
  Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
  Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
