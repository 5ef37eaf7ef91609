<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdSelectProgressBar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(wzdSelectProgressBar))
        Me.uiBtnNew = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lstFields = New DevExpress.XtraEditors.ListBoxControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboLabel = New System.Windows.Forms.ComboBox()
        Me.lblStyle = New System.Windows.Forms.Label()
        Me.lblLabel = New System.Windows.Forms.Label()
        Me.cboStyles = New System.Windows.Forms.ComboBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.cboType = New System.Windows.Forms.ComboBox()
        Me.cboFieldsDescription = New System.Windows.Forms.ComboBox()
        Me.chkDescription = New System.Windows.Forms.CheckBox()
        Me.chkExtended = New System.Windows.Forms.CheckBox()
        Me.chkAcceptsTab = New System.Windows.Forms.CheckBox()
        Me.chkUsePhoneMask = New System.Windows.Forms.CheckBox()
        Me.txtPhoneMask = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.chkUsePhoneHyperLink = New System.Windows.Forms.CheckBox()
        Me.txtChangeTabPageWarning = New System.Windows.Forms.Label()
        Me.chkRandom = New System.Windows.Forms.CheckBox()
        Me.txtMin = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.chkIncrementOnNew = New System.Windows.Forms.CheckBox()
        Me.chkHideSeparators = New System.Windows.Forms.CheckBox()
        Me.chkFillFrame = New System.Windows.Forms.CheckBox()
        Me.chkShowAsPercent = New System.Windows.Forms.CheckBox()
        Me.cboTypeTimerIncrements = New System.Windows.Forms.ComboBox()
        Me.txtMax = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.lblTimerIncrementalType = New System.Windows.Forms.Label()
        Me.lblTimerRound = New System.Windows.Forms.Label()
        Me.chkTimerStartOnOpen = New System.Windows.Forms.CheckBox()
        Me.chkEmbeddedBitmap = New System.Windows.Forms.CheckBox()
        Me.chkShowIndicator = New System.Windows.Forms.CheckBox()
        Me.picCloudRight = New System.Windows.Forms.PictureBox()
        Me.cboTabPages = New System.Windows.Forms.ComboBox()
        Me.chkHideTabs = New System.Windows.Forms.CheckBox()
        Me.txtChangeTabPage = New System.Windows.Forms.Label()
        Me.btnTabProperty = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ProgressBarGallanex1 = New Gallanex.Common.Classes.CustomControls.ProgressBarGallanex()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.edtColor3 = New DevExpress.XtraEditors.ColorPickEdit()
        Me.edtColor2 = New DevExpress.XtraEditors.ColorPickEdit()
        Me.edtColor1 = New DevExpress.XtraEditors.ColorPickEdit()
        Me.lblEmptyColor = New System.Windows.Forms.Label()
        Me.txtNum1 = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.txtNum2 = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.txtNum3 = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.edtColor = New DevExpress.XtraEditors.ColorPickEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCloudRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtColor3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtColor2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtColor1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnNew)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 535)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(685, 65)
        Me.pnlBottonMaster.TabIndex = 1
        '
        'uiBtnNew
        '
        Me.uiBtnNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNew.Location = New System.Drawing.Point(12, 21)
        Me.uiBtnNew.Name = "uiBtnNew"
        Me.uiBtnNew.Size = New System.Drawing.Size(87, 30)
        Me.uiBtnNew.TabIndex = 2
        Me.uiBtnNew.Text = "New Field"
        Me.uiBtnNew.UseVisualStyleBackColor = True
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(590, 21)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(499, 21)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(85, 30)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "richtext_editor.png")
        '
        'lstFields
        '
        Me.lstFields.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFields.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lstFields.Appearance.Options.UseForeColor = True
        Me.lstFields.Location = New System.Drawing.Point(18, 118)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(290, 77)
        Me.lstFields.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(315, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Select field in the database"
        '
        'cboLabel
        '
        Me.cboLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLabel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLabel.DropDownWidth = 180
        Me.cboLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboLabel.FormattingEnabled = True
        Me.cboLabel.Items.AddRange(New Object() {"Hide on this control", "Show on this control", "Always Hide"})
        Me.cboLabel.Location = New System.Drawing.Point(77, 503)
        Me.cboLabel.Name = "cboLabel"
        Me.cboLabel.Size = New System.Drawing.Size(595, 21)
        Me.cboLabel.TabIndex = 243
        '
        'lblStyle
        '
        Me.lblStyle.AutoSize = True
        Me.lblStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStyle.Location = New System.Drawing.Point(11, 476)
        Me.lblStyle.Name = "lblStyle"
        Me.lblStyle.Size = New System.Drawing.Size(31, 13)
        Me.lblStyle.TabIndex = 241
        Me.lblStyle.Text = "Style"
        Me.lblStyle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLabel
        '
        Me.lblLabel.AutoSize = True
        Me.lblLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel.Location = New System.Drawing.Point(11, 505)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(32, 13)
        Me.lblLabel.TabIndex = 242
        Me.lblLabel.Text = "Label"
        Me.lblLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboStyles
        '
        Me.cboStyles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboStyles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStyles.DropDownWidth = 180
        Me.cboStyles.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboStyles.FormattingEnabled = True
        Me.cboStyles.Items.AddRange(New Object() {"Classic", "Underline", "Colorfull", "Indicator", "Rounded", "NoBorder"})
        Me.cboStyles.Location = New System.Drawing.Point(77, 474)
        Me.cboStyles.Name = "cboStyles"
        Me.cboStyles.Size = New System.Drawing.Size(595, 21)
        Me.cboStyles.TabIndex = 240
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblType.Location = New System.Drawing.Point(11, 447)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(31, 13)
        Me.lblType.TabIndex = 250
        Me.lblType.Text = "Type"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboType
        '
        Me.cboType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.DropDownWidth = 180
        Me.cboType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboType.FormattingEnabled = True
        Me.cboType.Items.AddRange(New Object() {"Text Box", "File Picker", "Folder Picker"})
        Me.cboType.Location = New System.Drawing.Point(77, 445)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(595, 21)
        Me.cboType.TabIndex = 249
        '
        'cboFieldsDescription
        '
        Me.cboFieldsDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFieldsDescription.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldsDescription.DropDownWidth = 180
        Me.cboFieldsDescription.Enabled = False
        Me.cboFieldsDescription.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboFieldsDescription.FormattingEnabled = True
        Me.cboFieldsDescription.Location = New System.Drawing.Point(424, 249)
        Me.cboFieldsDescription.Name = "cboFieldsDescription"
        Me.cboFieldsDescription.Size = New System.Drawing.Size(595, 21)
        Me.cboFieldsDescription.TabIndex = 247
        '
        'chkDescription
        '
        Me.chkDescription.AutoSize = True
        Me.chkDescription.Enabled = False
        Me.chkDescription.Location = New System.Drawing.Point(424, 257)
        Me.chkDescription.Name = "chkDescription"
        Me.chkDescription.Size = New System.Drawing.Size(197, 17)
        Me.chkDescription.TabIndex = 248
        Me.chkDescription.Text = "Populate the picklist description into"
        Me.chkDescription.UseVisualStyleBackColor = True
        '
        'chkExtended
        '
        Me.chkExtended.AutoSize = True
        Me.chkExtended.Enabled = False
        Me.chkExtended.Location = New System.Drawing.Point(437, 297)
        Me.chkExtended.Name = "chkExtended"
        Me.chkExtended.Size = New System.Drawing.Size(139, 17)
        Me.chkExtended.TabIndex = 4
        Me.chkExtended.Text = "Support RTF formatting"
        Me.chkExtended.UseVisualStyleBackColor = True
        '
        'chkAcceptsTab
        '
        Me.chkAcceptsTab.AutoSize = True
        Me.chkAcceptsTab.Enabled = False
        Me.chkAcceptsTab.Location = New System.Drawing.Point(437, 317)
        Me.chkAcceptsTab.Name = "chkAcceptsTab"
        Me.chkAcceptsTab.Size = New System.Drawing.Size(111, 17)
        Me.chkAcceptsTab.TabIndex = 244
        Me.chkAcceptsTab.Text = "Accepts Tab Keys"
        Me.chkAcceptsTab.UseVisualStyleBackColor = True
        '
        'chkUsePhoneMask
        '
        Me.chkUsePhoneMask.AutoSize = True
        Me.chkUsePhoneMask.Location = New System.Drawing.Point(437, 298)
        Me.chkUsePhoneMask.Name = "chkUsePhoneMask"
        Me.chkUsePhoneMask.Size = New System.Drawing.Size(104, 17)
        Me.chkUsePhoneMask.TabIndex = 260
        Me.chkUsePhoneMask.Text = "Use Phone Mask"
        Me.chkUsePhoneMask.UseVisualStyleBackColor = True
        Me.chkUsePhoneMask.Visible = False
        '
        'txtPhoneMask
        '
        Me.txtPhoneMask.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPhoneMask.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPhoneMask.BackGroundColor = System.Drawing.Color.White
        Me.txtPhoneMask.BorderColor = System.Drawing.Color.DarkGray
        Me.txtPhoneMask.BorderSize = 1
        Me.txtPhoneMask.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPhoneMask.CornerDiameter = 4
        Me.txtPhoneMask.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Character
        Me.txtPhoneMask.DateValue = New Date(CType(0, Long))
        Me.txtPhoneMask.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhoneMask.FontColor = System.Drawing.Color.Black
        Me.txtPhoneMask.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhoneMask.hasPickList = False
        Me.txtPhoneMask.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtPhoneMask.isReadOnly = False
        Me.txtPhoneMask.LabelText = Nothing
        Me.txtPhoneMask.LabelWidth = 90
        Me.txtPhoneMask.LayoutFieldText = ""
        Me.txtPhoneMask.LayoutLabelText = ""
        Me.txtPhoneMask.Location = New System.Drawing.Point(547, 295)
        Me.txtPhoneMask.MultiLine = False
        Me.txtPhoneMask.Name = "txtPhoneMask"
        Me.txtPhoneMask.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtPhoneMask.ShowLabel = False
        Me.txtPhoneMask.Size = New System.Drawing.Size(129, 22)
        Me.txtPhoneMask.SoftenUnFocus = True
        Me.txtPhoneMask.TabIndex = 262
        Me.txtPhoneMask.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPhoneMask.UseSystemPasswordChar = False
        Me.txtPhoneMask.Value = "(###) ###-####"
        Me.txtPhoneMask.Visible = False
        '
        'chkUsePhoneHyperLink
        '
        Me.chkUsePhoneHyperLink.AutoSize = True
        Me.chkUsePhoneHyperLink.Location = New System.Drawing.Point(437, 318)
        Me.chkUsePhoneHyperLink.Name = "chkUsePhoneHyperLink"
        Me.chkUsePhoneHyperLink.Size = New System.Drawing.Size(163, 17)
        Me.chkUsePhoneHyperLink.TabIndex = 269
        Me.chkUsePhoneHyperLink.Text = "Use Phone Hyper Link to Dial"
        Me.chkUsePhoneHyperLink.UseVisualStyleBackColor = True
        Me.chkUsePhoneHyperLink.Visible = False
        '
        'txtChangeTabPageWarning
        '
        Me.txtChangeTabPageWarning.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChangeTabPageWarning.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtChangeTabPageWarning.Location = New System.Drawing.Point(437, 418)
        Me.txtChangeTabPageWarning.Name = "txtChangeTabPageWarning"
        Me.txtChangeTabPageWarning.Size = New System.Drawing.Size(240, 28)
        Me.txtChangeTabPageWarning.TabIndex = 2128
        Me.txtChangeTabPageWarning.Text = "Please use the control 'Tabs'. 'Tab Classic' and  'Tab Themed' are not supported." & _
    ""
        Me.txtChangeTabPageWarning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtChangeTabPageWarning.Visible = False
        '
        'chkRandom
        '
        Me.chkRandom.AutoSize = True
        Me.chkRandom.Enabled = False
        Me.chkRandom.Location = New System.Drawing.Point(437, 378)
        Me.chkRandom.Name = "chkRandom"
        Me.chkRandom.Size = New System.Drawing.Size(182, 17)
        Me.chkRandom.TabIndex = 251
        Me.chkRandom.Text = "Generate Random Value Length:"
        Me.chkRandom.UseVisualStyleBackColor = True
        '
        'txtMin
        '
        Me.txtMin.AlignLabel = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMin.AlignText = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMin.BackGroundColor = System.Drawing.Color.White
        Me.txtMin.BorderColor = System.Drawing.Color.DarkGray
        Me.txtMin.BorderSize = 1
        Me.txtMin.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMin.CornerDiameter = 4
        Me.txtMin.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.txtMin.DateValue = New Date(CType(0, Long))
        Me.txtMin.Enabled = False
        Me.txtMin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMin.FontColor = System.Drawing.Color.Black
        Me.txtMin.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMin.hasPickList = False
        Me.txtMin.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtMin.isReadOnly = False
        Me.txtMin.LabelText = Nothing
        Me.txtMin.LabelWidth = 90
        Me.txtMin.LayoutFieldText = ""
        Me.txtMin.LayoutLabelText = ""
        Me.txtMin.Location = New System.Drawing.Point(16, 87)
        Me.txtMin.MultiLine = False
        Me.txtMin.Name = "txtMin"
        Me.txtMin.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtMin.ShowLabel = False
        Me.txtMin.Size = New System.Drawing.Size(41, 21)
        Me.txtMin.SoftenUnFocus = True
        Me.txtMin.TabIndex = 252
        Me.txtMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMin.UseSystemPasswordChar = False
        Me.txtMin.Value = "0"
        '
        'chkIncrementOnNew
        '
        Me.chkIncrementOnNew.AutoSize = True
        Me.chkIncrementOnNew.Enabled = False
        Me.chkIncrementOnNew.Location = New System.Drawing.Point(437, 358)
        Me.chkIncrementOnNew.Name = "chkIncrementOnNew"
        Me.chkIncrementOnNew.Size = New System.Drawing.Size(116, 17)
        Me.chkIncrementOnNew.TabIndex = 254
        Me.chkIncrementOnNew.Text = "Increment On New"
        Me.chkIncrementOnNew.UseVisualStyleBackColor = True
        '
        'chkHideSeparators
        '
        Me.chkHideSeparators.AutoSize = True
        Me.chkHideSeparators.Enabled = False
        Me.chkHideSeparators.Location = New System.Drawing.Point(437, 337)
        Me.chkHideSeparators.Name = "chkHideSeparators"
        Me.chkHideSeparators.Size = New System.Drawing.Size(103, 17)
        Me.chkHideSeparators.TabIndex = 255
        Me.chkHideSeparators.Text = "Hide Separators"
        Me.chkHideSeparators.UseVisualStyleBackColor = True
        '
        'chkFillFrame
        '
        Me.chkFillFrame.AutoSize = True
        Me.chkFillFrame.Enabled = False
        Me.chkFillFrame.Location = New System.Drawing.Point(437, 337)
        Me.chkFillFrame.Name = "chkFillFrame"
        Me.chkFillFrame.Size = New System.Drawing.Size(92, 17)
        Me.chkFillFrame.TabIndex = 258
        Me.chkFillFrame.Text = "Fill The Frame"
        Me.chkFillFrame.UseVisualStyleBackColor = True
        Me.chkFillFrame.Visible = False
        '
        'chkShowAsPercent
        '
        Me.chkShowAsPercent.AutoSize = True
        Me.chkShowAsPercent.Location = New System.Drawing.Point(546, 337)
        Me.chkShowAsPercent.Name = "chkShowAsPercent"
        Me.chkShowAsPercent.Size = New System.Drawing.Size(121, 17)
        Me.chkShowAsPercent.TabIndex = 259
        Me.chkShowAsPercent.Text = "Show As Percent %"
        Me.chkShowAsPercent.UseVisualStyleBackColor = True
        Me.chkShowAsPercent.Visible = False
        '
        'cboTypeTimerIncrements
        '
        Me.cboTypeTimerIncrements.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTypeTimerIncrements.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypeTimerIncrements.DropDownWidth = 180
        Me.cboTypeTimerIncrements.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboTypeTimerIncrements.FormattingEnabled = True
        Me.cboTypeTimerIncrements.Items.AddRange(New Object() {"Text Box", "File Picker", "Folder Picker"})
        Me.cboTypeTimerIncrements.Location = New System.Drawing.Point(436, 375)
        Me.cboTypeTimerIncrements.Name = "cboTypeTimerIncrements"
        Me.cboTypeTimerIncrements.Size = New System.Drawing.Size(221, 21)
        Me.cboTypeTimerIncrements.TabIndex = 263
        Me.cboTypeTimerIncrements.Visible = False
        '
        'txtMax
        '
        Me.txtMax.AlignLabel = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMax.AlignText = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMax.BackGroundColor = System.Drawing.Color.White
        Me.txtMax.BorderColor = System.Drawing.Color.DarkGray
        Me.txtMax.BorderSize = 1
        Me.txtMax.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMax.CornerDiameter = 4
        Me.txtMax.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.txtMax.DateValue = New Date(CType(0, Long))
        Me.txtMax.Enabled = False
        Me.txtMax.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMax.FontColor = System.Drawing.Color.Black
        Me.txtMax.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMax.hasPickList = False
        Me.txtMax.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtMax.isReadOnly = False
        Me.txtMax.LabelText = Nothing
        Me.txtMax.LabelWidth = 90
        Me.txtMax.LayoutFieldText = ""
        Me.txtMax.LayoutLabelText = ""
        Me.txtMax.Location = New System.Drawing.Point(252, 87)
        Me.txtMax.MultiLine = False
        Me.txtMax.Name = "txtMax"
        Me.txtMax.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtMax.ShowLabel = False
        Me.txtMax.Size = New System.Drawing.Size(56, 21)
        Me.txtMax.SoftenUnFocus = True
        Me.txtMax.TabIndex = 264
        Me.txtMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMax.UseSystemPasswordChar = False
        Me.txtMax.Value = "100,000"
        Me.txtMax.Visible = False
        '
        'lblTimerIncrementalType
        '
        Me.lblTimerIncrementalType.AutoSize = True
        Me.lblTimerIncrementalType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimerIncrementalType.Location = New System.Drawing.Point(510, 379)
        Me.lblTimerIncrementalType.Name = "lblTimerIncrementalType"
        Me.lblTimerIncrementalType.Size = New System.Drawing.Size(61, 13)
        Me.lblTimerIncrementalType.TabIndex = 265
        Me.lblTimerIncrementalType.Text = "Increments"
        Me.lblTimerIncrementalType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTimerIncrementalType.Visible = False
        '
        'lblTimerRound
        '
        Me.lblTimerRound.AutoSize = True
        Me.lblTimerRound.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimerRound.Location = New System.Drawing.Point(623, 337)
        Me.lblTimerRound.Name = "lblTimerRound"
        Me.lblTimerRound.Size = New System.Drawing.Size(54, 13)
        Me.lblTimerRound.TabIndex = 266
        Me.lblTimerRound.Text = "Round Up"
        Me.lblTimerRound.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTimerRound.Visible = False
        '
        'chkTimerStartOnOpen
        '
        Me.chkTimerStartOnOpen.AutoSize = True
        Me.chkTimerStartOnOpen.Enabled = False
        Me.chkTimerStartOnOpen.Location = New System.Drawing.Point(437, 356)
        Me.chkTimerStartOnOpen.Name = "chkTimerStartOnOpen"
        Me.chkTimerStartOnOpen.Size = New System.Drawing.Size(96, 17)
        Me.chkTimerStartOnOpen.TabIndex = 267
        Me.chkTimerStartOnOpen.Text = "Start On Open"
        Me.chkTimerStartOnOpen.UseVisualStyleBackColor = True
        Me.chkTimerStartOnOpen.Visible = False
        '
        'chkEmbeddedBitmap
        '
        Me.chkEmbeddedBitmap.AutoSize = True
        Me.chkEmbeddedBitmap.Enabled = False
        Me.chkEmbeddedBitmap.Location = New System.Drawing.Point(437, 356)
        Me.chkEmbeddedBitmap.Name = "chkEmbeddedBitmap"
        Me.chkEmbeddedBitmap.Size = New System.Drawing.Size(151, 17)
        Me.chkEmbeddedBitmap.TabIndex = 268
        Me.chkEmbeddedBitmap.Text = "Display Embedded Images"
        Me.chkEmbeddedBitmap.UseVisualStyleBackColor = True
        Me.chkEmbeddedBitmap.Visible = False
        '
        'chkShowIndicator
        '
        Me.chkShowIndicator.AutoSize = True
        Me.chkShowIndicator.Location = New System.Drawing.Point(437, 399)
        Me.chkShowIndicator.Name = "chkShowIndicator"
        Me.chkShowIndicator.Size = New System.Drawing.Size(180, 17)
        Me.chkShowIndicator.TabIndex = 270
        Me.chkShowIndicator.Text = "Display Lookup Icon on the right"
        Me.chkShowIndicator.UseVisualStyleBackColor = True
        '
        'picCloudRight
        '
        Me.picCloudRight.Image = CType(resources.GetObject("picCloudRight.Image"), System.Drawing.Image)
        Me.picCloudRight.Location = New System.Drawing.Point(637, 399)
        Me.picCloudRight.Name = "picCloudRight"
        Me.picCloudRight.Size = New System.Drawing.Size(16, 16)
        Me.picCloudRight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picCloudRight.TabIndex = 2123
        Me.picCloudRight.TabStop = False
        '
        'cboTabPages
        '
        Me.cboTabPages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTabPages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTabPages.DropDownWidth = 180
        Me.cboTabPages.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboTabPages.FormattingEnabled = True
        Me.cboTabPages.Items.AddRange(New Object() {"Text Box", "File Picker", "Folder Picker"})
        Me.cboTabPages.Location = New System.Drawing.Point(437, 418)
        Me.cboTabPages.Name = "cboTabPages"
        Me.cboTabPages.Size = New System.Drawing.Size(240, 21)
        Me.cboTabPages.TabIndex = 2125
        Me.cboTabPages.Visible = False
        '
        'chkHideTabs
        '
        Me.chkHideTabs.AutoSize = True
        Me.chkHideTabs.Location = New System.Drawing.Point(606, 420)
        Me.chkHideTabs.Name = "chkHideTabs"
        Me.chkHideTabs.Size = New System.Drawing.Size(73, 17)
        Me.chkHideTabs.TabIndex = 2126
        Me.chkHideTabs.Text = "Hide Tabs"
        Me.chkHideTabs.UseVisualStyleBackColor = True
        Me.chkHideTabs.Visible = False
        '
        'txtChangeTabPage
        '
        Me.txtChangeTabPage.AutoSize = True
        Me.txtChangeTabPage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChangeTabPage.Location = New System.Drawing.Point(437, 400)
        Me.txtChangeTabPage.Name = "txtChangeTabPage"
        Me.txtChangeTabPage.Size = New System.Drawing.Size(220, 13)
        Me.txtChangeTabPage.TabIndex = 2127
        Me.txtChangeTabPage.Text = "Change to tab page based on the dropdown"
        Me.txtChangeTabPage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.txtChangeTabPage.Visible = False
        '
        'btnTabProperty
        '
        Me.btnTabProperty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTabProperty.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTabProperty.Location = New System.Drawing.Point(437, 416)
        Me.btnTabProperty.Name = "btnTabProperty"
        Me.btnTabProperty.Size = New System.Drawing.Size(44, 21)
        Me.btnTabProperty.TabIndex = 3
        Me.btnTabProperty.Text = "Prop."
        Me.btnTabProperty.UseVisualStyleBackColor = True
        Me.btnTabProperty.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 2129
        Me.Label2.Text = "Minimum"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(257, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 2130
        Me.Label4.Text = "Maximum"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProgressBarGallanex1
        '
        Me.ProgressBarGallanex1.Location = New System.Drawing.Point(63, 87)
        Me.ProgressBarGallanex1.Name = "ProgressBarGallanex1"
        Me.ProgressBarGallanex1.Size = New System.Drawing.Size(183, 21)
        Me.ProgressBarGallanex1.TabIndex = 2131
        Me.ProgressBarGallanex1.Tooltip = ""
        Me.ProgressBarGallanex1.Value = 55
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(66, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 2135
        Me.Label6.Text = "Days till Date"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'edtColor3
        '
        Me.edtColor3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtColor3.EditValue = System.Drawing.Color.Empty
        Me.edtColor3.Location = New System.Drawing.Point(225, 292)
        Me.edtColor3.Name = "edtColor3"
        Me.edtColor3.Properties.AutoHeight = False
        Me.edtColor3.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.edtColor3.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.edtColor3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtColor3.Size = New System.Drawing.Size(80, 21)
        Me.edtColor3.TabIndex = 2141
        '
        'edtColor2
        '
        Me.edtColor2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtColor2.EditValue = System.Drawing.Color.Empty
        Me.edtColor2.Location = New System.Drawing.Point(225, 267)
        Me.edtColor2.Name = "edtColor2"
        Me.edtColor2.Properties.AutoHeight = False
        Me.edtColor2.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.edtColor2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.edtColor2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtColor2.Size = New System.Drawing.Size(80, 21)
        Me.edtColor2.TabIndex = 2140
        '
        'edtColor1
        '
        Me.edtColor1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtColor1.EditValue = System.Drawing.Color.Empty
        Me.edtColor1.Location = New System.Drawing.Point(225, 242)
        Me.edtColor1.Name = "edtColor1"
        Me.edtColor1.Properties.AutoHeight = False
        Me.edtColor1.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.edtColor1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.edtColor1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtColor1.Size = New System.Drawing.Size(80, 21)
        Me.edtColor1.TabIndex = 2139
        '
        'lblEmptyColor
        '
        Me.lblEmptyColor.AutoSize = True
        Me.lblEmptyColor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmptyColor.Location = New System.Drawing.Point(75, 245)
        Me.lblEmptyColor.Name = "lblEmptyColor"
        Me.lblEmptyColor.Size = New System.Drawing.Size(144, 13)
        Me.lblEmptyColor.TabIndex = 2142
        Me.lblEmptyColor.Text = "At this value change color to"
        Me.lblEmptyColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNum1
        '
        Me.txtNum1.AlignLabel = System.Drawing.ContentAlignment.MiddleRight
        Me.txtNum1.AlignText = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNum1.BackGroundColor = System.Drawing.Color.White
        Me.txtNum1.BorderColor = System.Drawing.Color.DarkGray
        Me.txtNum1.BorderSize = 1
        Me.txtNum1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNum1.CornerDiameter = 4
        Me.txtNum1.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.txtNum1.DateValue = New Date(CType(0, Long))
        Me.txtNum1.Enabled = False
        Me.txtNum1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNum1.FontColor = System.Drawing.Color.Black
        Me.txtNum1.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNum1.hasPickList = False
        Me.txtNum1.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtNum1.isReadOnly = False
        Me.txtNum1.LabelText = Nothing
        Me.txtNum1.LabelWidth = 90
        Me.txtNum1.LayoutFieldText = ""
        Me.txtNum1.LayoutLabelText = ""
        Me.txtNum1.Location = New System.Drawing.Point(18, 242)
        Me.txtNum1.MultiLine = False
        Me.txtNum1.Name = "txtNum1"
        Me.txtNum1.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtNum1.ShowLabel = False
        Me.txtNum1.Size = New System.Drawing.Size(50, 21)
        Me.txtNum1.SoftenUnFocus = True
        Me.txtNum1.TabIndex = 2145
        Me.txtNum1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNum1.UseSystemPasswordChar = False
        Me.txtNum1.Value = "90"
        Me.txtNum1.Visible = False
        '
        'txtNum2
        '
        Me.txtNum2.AlignLabel = System.Drawing.ContentAlignment.MiddleRight
        Me.txtNum2.AlignText = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNum2.BackGroundColor = System.Drawing.Color.White
        Me.txtNum2.BorderColor = System.Drawing.Color.DarkGray
        Me.txtNum2.BorderSize = 1
        Me.txtNum2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNum2.CornerDiameter = 4
        Me.txtNum2.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.txtNum2.DateValue = New Date(CType(0, Long))
        Me.txtNum2.Enabled = False
        Me.txtNum2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNum2.FontColor = System.Drawing.Color.Black
        Me.txtNum2.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNum2.hasPickList = False
        Me.txtNum2.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtNum2.isReadOnly = False
        Me.txtNum2.LabelText = Nothing
        Me.txtNum2.LabelWidth = 90
        Me.txtNum2.LayoutFieldText = ""
        Me.txtNum2.LayoutLabelText = ""
        Me.txtNum2.Location = New System.Drawing.Point(18, 269)
        Me.txtNum2.MultiLine = False
        Me.txtNum2.Name = "txtNum2"
        Me.txtNum2.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtNum2.ShowLabel = False
        Me.txtNum2.Size = New System.Drawing.Size(50, 21)
        Me.txtNum2.SoftenUnFocus = True
        Me.txtNum2.TabIndex = 2146
        Me.txtNum2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNum2.UseSystemPasswordChar = False
        Me.txtNum2.Value = "60"
        Me.txtNum2.Visible = False
        '
        'txtNum3
        '
        Me.txtNum3.AlignLabel = System.Drawing.ContentAlignment.MiddleRight
        Me.txtNum3.AlignText = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNum3.BackGroundColor = System.Drawing.Color.White
        Me.txtNum3.BorderColor = System.Drawing.Color.DarkGray
        Me.txtNum3.BorderSize = 1
        Me.txtNum3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNum3.CornerDiameter = 4
        Me.txtNum3.DataType = Gallanex.Common.Classes.CustomControls.DataTypes.Number
        Me.txtNum3.DateValue = New Date(CType(0, Long))
        Me.txtNum3.Enabled = False
        Me.txtNum3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNum3.FontColor = System.Drawing.Color.Black
        Me.txtNum3.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNum3.hasPickList = False
        Me.txtNum3.ImpactBorderStyle = Gallanex.Common.Classes.CustomControls.ImpactBorderStyle.Rounded
        Me.txtNum3.isReadOnly = False
        Me.txtNum3.LabelText = Nothing
        Me.txtNum3.LabelWidth = 90
        Me.txtNum3.LayoutFieldText = ""
        Me.txtNum3.LayoutLabelText = ""
        Me.txtNum3.Location = New System.Drawing.Point(18, 294)
        Me.txtNum3.MultiLine = False
        Me.txtNum3.Name = "txtNum3"
        Me.txtNum3.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtNum3.ShowLabel = False
        Me.txtNum3.Size = New System.Drawing.Size(50, 21)
        Me.txtNum3.SoftenUnFocus = True
        Me.txtNum3.TabIndex = 2147
        Me.txtNum3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNum3.UseSystemPasswordChar = False
        Me.txtNum3.Value = "30"
        Me.txtNum3.Visible = False
        '
        'edtColor
        '
        Me.edtColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtColor.EditValue = System.Drawing.Color.Empty
        Me.edtColor.Location = New System.Drawing.Point(225, 214)
        Me.edtColor.Name = "edtColor"
        Me.edtColor.Properties.AutoHeight = False
        Me.edtColor.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.edtColor.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.edtColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtColor.Size = New System.Drawing.Size(80, 21)
        Me.edtColor.TabIndex = 2148
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(75, 219)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 2149
        Me.Label3.Text = "Color Default"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(75, 273)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(144, 13)
        Me.Label7.TabIndex = 2150
        Me.Label7.Text = "At this value change color to"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(75, 297)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 13)
        Me.Label8.TabIndex = 2151
        Me.Label8.Text = "At this value change color to"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'wzdSelectProgressBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(685, 600)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.edtColor)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtNum3)
        Me.Controls.Add(Me.txtNum2)
        Me.Controls.Add(Me.txtNum1)
        Me.Controls.Add(Me.edtColor3)
        Me.Controls.Add(Me.edtColor2)
        Me.Controls.Add(Me.edtColor1)
        Me.Controls.Add(Me.lblEmptyColor)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ProgressBarGallanex1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnTabProperty)
        Me.Controls.Add(Me.txtChangeTabPage)
        Me.Controls.Add(Me.chkHideTabs)
        Me.Controls.Add(Me.cboTabPages)
        Me.Controls.Add(Me.picCloudRight)
        Me.Controls.Add(Me.chkShowIndicator)
        Me.Controls.Add(Me.chkUsePhoneHyperLink)
        Me.Controls.Add(Me.chkEmbeddedBitmap)
        Me.Controls.Add(Me.chkTimerStartOnOpen)
        Me.Controls.Add(Me.lblTimerRound)
        Me.Controls.Add(Me.lblTimerIncrementalType)
        Me.Controls.Add(Me.txtMax)
        Me.Controls.Add(Me.cboTypeTimerIncrements)
        Me.Controls.Add(Me.txtPhoneMask)
        Me.Controls.Add(Me.chkUsePhoneMask)
        Me.Controls.Add(Me.chkShowAsPercent)
        Me.Controls.Add(Me.chkFillFrame)
        Me.Controls.Add(Me.lstFields)
        Me.Controls.Add(Me.chkHideSeparators)
        Me.Controls.Add(Me.chkIncrementOnNew)
        Me.Controls.Add(Me.txtMin)
        Me.Controls.Add(Me.chkRandom)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.cboType)
        Me.Controls.Add(Me.chkDescription)
        Me.Controls.Add(Me.cboFieldsDescription)
        Me.Controls.Add(Me.chkAcceptsTab)
        Me.Controls.Add(Me.cboLabel)
        Me.Controls.Add(Me.lblStyle)
        Me.Controls.Add(Me.lblLabel)
        Me.Controls.Add(Me.cboStyles)
        Me.Controls.Add(Me.chkExtended)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtChangeTabPageWarning)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "wzdSelectProgressBar"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Field"
        Me.Controls.SetChildIndex(Me.txtChangeTabPageWarning, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.chkExtended, 0)
        Me.Controls.SetChildIndex(Me.cboStyles, 0)
        Me.Controls.SetChildIndex(Me.lblLabel, 0)
        Me.Controls.SetChildIndex(Me.lblStyle, 0)
        Me.Controls.SetChildIndex(Me.cboLabel, 0)
        Me.Controls.SetChildIndex(Me.chkAcceptsTab, 0)
        Me.Controls.SetChildIndex(Me.cboFieldsDescription, 0)
        Me.Controls.SetChildIndex(Me.chkDescription, 0)
        Me.Controls.SetChildIndex(Me.cboType, 0)
        Me.Controls.SetChildIndex(Me.lblType, 0)
        Me.Controls.SetChildIndex(Me.chkRandom, 0)
        Me.Controls.SetChildIndex(Me.txtMin, 0)
        Me.Controls.SetChildIndex(Me.chkIncrementOnNew, 0)
        Me.Controls.SetChildIndex(Me.chkHideSeparators, 0)
        Me.Controls.SetChildIndex(Me.lstFields, 0)
        Me.Controls.SetChildIndex(Me.chkFillFrame, 0)
        Me.Controls.SetChildIndex(Me.chkShowAsPercent, 0)
        Me.Controls.SetChildIndex(Me.chkUsePhoneMask, 0)
        Me.Controls.SetChildIndex(Me.txtPhoneMask, 0)
        Me.Controls.SetChildIndex(Me.cboTypeTimerIncrements, 0)
        Me.Controls.SetChildIndex(Me.txtMax, 0)
        Me.Controls.SetChildIndex(Me.lblTimerIncrementalType, 0)
        Me.Controls.SetChildIndex(Me.lblTimerRound, 0)
        Me.Controls.SetChildIndex(Me.chkTimerStartOnOpen, 0)
        Me.Controls.SetChildIndex(Me.chkEmbeddedBitmap, 0)
        Me.Controls.SetChildIndex(Me.chkUsePhoneHyperLink, 0)
        Me.Controls.SetChildIndex(Me.chkShowIndicator, 0)
        Me.Controls.SetChildIndex(Me.picCloudRight, 0)
        Me.Controls.SetChildIndex(Me.cboTabPages, 0)
        Me.Controls.SetChildIndex(Me.chkHideTabs, 0)
        Me.Controls.SetChildIndex(Me.txtChangeTabPage, 0)
        Me.Controls.SetChildIndex(Me.btnTabProperty, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.ProgressBarGallanex1, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.lblEmptyColor, 0)
        Me.Controls.SetChildIndex(Me.edtColor1, 0)
        Me.Controls.SetChildIndex(Me.edtColor2, 0)
        Me.Controls.SetChildIndex(Me.edtColor3, 0)
        Me.Controls.SetChildIndex(Me.txtNum1, 0)
        Me.Controls.SetChildIndex(Me.txtNum2, 0)
        Me.Controls.SetChildIndex(Me.txtNum3, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.edtColor, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.lstFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCloudRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtColor3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtColor2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtColor1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents uiBtnNew As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents lstFields As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents cboLabel As System.Windows.Forms.ComboBox
    Private WithEvents lblStyle As System.Windows.Forms.Label
    Private WithEvents lblLabel As System.Windows.Forms.Label
    Private WithEvents cboStyles As System.Windows.Forms.ComboBox
    Private WithEvents lblType As System.Windows.Forms.Label
    Private WithEvents cboType As System.Windows.Forms.ComboBox
    Private WithEvents cboFieldsDescription As System.Windows.Forms.ComboBox
    Public WithEvents chkDescription As System.Windows.Forms.CheckBox
    Public WithEvents chkExtended As System.Windows.Forms.CheckBox
    Public WithEvents chkAcceptsTab As System.Windows.Forms.CheckBox
    Public WithEvents chkUsePhoneMask As System.Windows.Forms.CheckBox
    Friend WithEvents txtPhoneMask As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Public WithEvents chkUsePhoneHyperLink As System.Windows.Forms.CheckBox
    Private WithEvents txtChangeTabPageWarning As System.Windows.Forms.Label
    Public WithEvents chkRandom As System.Windows.Forms.CheckBox
    Friend WithEvents txtMin As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Public WithEvents chkIncrementOnNew As System.Windows.Forms.CheckBox
    Public WithEvents chkHideSeparators As System.Windows.Forms.CheckBox
    Public WithEvents chkFillFrame As System.Windows.Forms.CheckBox
    Public WithEvents chkShowAsPercent As System.Windows.Forms.CheckBox
    Private WithEvents cboTypeTimerIncrements As System.Windows.Forms.ComboBox
    Friend WithEvents txtMax As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Private WithEvents lblTimerIncrementalType As System.Windows.Forms.Label
    Private WithEvents lblTimerRound As System.Windows.Forms.Label
    Public WithEvents chkTimerStartOnOpen As System.Windows.Forms.CheckBox
    Public WithEvents chkEmbeddedBitmap As System.Windows.Forms.CheckBox
    Public WithEvents chkShowIndicator As System.Windows.Forms.CheckBox
    Friend WithEvents picCloudRight As System.Windows.Forms.PictureBox
    Private WithEvents cboTabPages As System.Windows.Forms.ComboBox
    Public WithEvents chkHideTabs As System.Windows.Forms.CheckBox
    Private WithEvents txtChangeTabPage As System.Windows.Forms.Label
    Friend WithEvents btnTabProperty As Gallanex.Common.UI.ImpactControls.iButton
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ProgressBarGallanex1 As Gallanex.Common.Classes.CustomControls.ProgressBarGallanex
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents edtColor3 As DevExpress.XtraEditors.ColorPickEdit
    Private WithEvents edtColor2 As DevExpress.XtraEditors.ColorPickEdit
    Private WithEvents edtColor1 As DevExpress.XtraEditors.ColorPickEdit
    Private WithEvents lblEmptyColor As System.Windows.Forms.Label
    Friend WithEvents txtNum1 As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Friend WithEvents txtNum2 As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Friend WithEvents txtNum3 As Gallanex.Common.Classes.CustomControls.TextBoxRounded
    Private WithEvents edtColor As DevExpress.XtraEditors.ColorPickEdit
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label8 As System.Windows.Forms.Label

End Class
