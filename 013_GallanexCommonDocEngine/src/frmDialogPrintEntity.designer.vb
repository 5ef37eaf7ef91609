Partial Class frmDialogPrintEntity
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem8 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem9 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem10 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem11 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem12 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem13 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem14 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem15 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem16 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem17 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem18 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDialogPrintEntity))
        Dim UIComboBoxItem19 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem20 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem21 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem22 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem23 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem24 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem25 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem26 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem27 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem28 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem29 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.ListBoxContacts = New System.Windows.Forms.CheckedListBox()
        Me.txtDocumentname = New System.Windows.Forms.TextBox()
        Me.cboEntityType = New Janus.Windows.EditControls.UIComboBox()
        Me.chkUnique = New DevExpress.XtraEditors.CheckEdit()
        Me.btnSelectEmailTemplate = New Janus.Windows.EditControls.UIButton()
        Me.cboDocumentType = New Janus.Windows.EditControls.UIComboBox()
        Me.cboDocumentAction = New Janus.Windows.EditControls.UIComboBox()
        Me.chkCreateHistory = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAttach = New DevExpress.XtraEditors.CheckEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.chkAttachContacts = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAttachCompanies = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAttachGroups = New DevExpress.XtraEditors.CheckEdit()
        Me.btnSelectNone = New Janus.Windows.EditControls.UIButton()
        Me.btnSelectAll = New Janus.Windows.EditControls.UIButton()
        Me.lblCounter = New System.Windows.Forms.Label()
        Me.chkAutoExpand = New DevExpress.XtraEditors.CheckEdit()
        Me.uiBtnCancel = New DevExpress.XtraEditors.DropDownButton()
        Me.btnCreate = New DevExpress.XtraEditors.DropDownButton()
        Me.chkUseSettingForAllRows = New DevExpress.XtraEditors.CheckEdit()
        Me.cboDocNameUseField = New Janus.Windows.EditControls.UIComboBox()
        Me.chkDocNameUseField = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDocNameAppendDate = New DevExpress.XtraEditors.CheckEdit()
        Me.lstTemplates = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.imgButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.uiBtnDuplicate = New DevExpress.XtraEditors.DropDownButton()
        Me.UiBtnModify = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnNew = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnRemove = New DevExpress.XtraEditors.DropDownButton()
        Me.pnlOptions = New DevExpress.XtraEditors.GroupControl()
        Me.txtFileNamePrefix = New System.Windows.Forms.TextBox()
        Me.btnLocation = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.chkPreviewEmail = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAttachOpportunities = New DevExpress.XtraEditors.CheckEdit()
        Me.uiBtnOptions = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnAddTemplate = New DevExpress.XtraEditors.DropDownButton()
        Me.grpWord = New DevExpress.XtraEditors.GroupControl()
        Me.btnDocumentName = New Janus.Windows.EditControls.UIButton()
        Me.grpReports = New DevExpress.XtraEditors.GroupControl()
        Me.lblRepAllContacts = New System.Windows.Forms.Label()
        Me.lblRepCurrentContact = New System.Windows.Forms.Label()
        Me.btnRepCurrentLookup = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.radRepSelectedCompany = New System.Windows.Forms.RadioButton()
        Me.radRepSelectedGroup = New System.Windows.Forms.RadioButton()
        Me.radRepAllContacts = New System.Windows.Forms.RadioButton()
        Me.radRepCurrentContact = New System.Windows.Forms.RadioButton()
        Me.UiComboBox1 = New Janus.Windows.EditControls.UIComboBox()
        Me.UiComboBox2 = New Janus.Windows.EditControls.UIComboBox()
        Me.radRepCurrentLookup = New System.Windows.Forms.RadioButton()
        Me.ChkUseNewer = New DevExpress.XtraEditors.CheckEdit()
        Me.cboRunReportMode = New Janus.Windows.EditControls.UIComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.uiBtnAddReport = New DevExpress.XtraEditors.DropDownButton()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.chkUnique.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCreateHistory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAttach.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAttachContacts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAttachCompanies.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAttachGroups.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoExpand.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseSettingForAllRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocNameUseField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocNameAppendDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOptions.SuspendLayout()
        CType(Me.chkPreviewEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAttachOpportunities.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWord.SuspendLayout()
        CType(Me.grpReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReports.SuspendLayout()
        CType(Me.ChkUseNewer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnAddReport)
        Me.pnlBottonMaster.Controls.Add(Me.cboRunReportMode)
        Me.pnlBottonMaster.Controls.Add(Me.Label11)
        Me.pnlBottonMaster.Controls.Add(Me.ChkUseNewer)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOptions)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnAddTemplate)
        Me.pnlBottonMaster.Controls.Add(Me.UiBtnModify)
        Me.pnlBottonMaster.Controls.Add(Me.lblCounter)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnNew)
        Me.pnlBottonMaster.Controls.Add(Me.btnCreate)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnRemove)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnDuplicate)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 501)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(848, 76)
        '
        'ListBoxContacts
        '
        Me.ListBoxContacts.CheckOnClick = True
        Me.ListBoxContacts.FormattingEnabled = True
        Me.ListBoxContacts.Location = New System.Drawing.Point(20, 63)
        Me.ListBoxContacts.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ListBoxContacts.Name = "ListBoxContacts"
        Me.ListBoxContacts.Size = New System.Drawing.Size(288, 68)
        Me.ListBoxContacts.TabIndex = 3
        '
        'txtDocumentname
        '
        Me.txtDocumentname.Location = New System.Drawing.Point(20, 31)
        Me.txtDocumentname.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtDocumentname.Name = "txtDocumentname"
        Me.txtDocumentname.Size = New System.Drawing.Size(288, 21)
        Me.txtDocumentname.TabIndex = 1
        '
        'cboEntityType
        '
        Me.cboEntityType.BackColor = System.Drawing.Color.White
        Me.cboEntityType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.IsSeparator = False
        UIComboBoxItem1.Text = "Contacts"
        UIComboBoxItem1.Value = "Contacts"
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.IsSeparator = False
        UIComboBoxItem2.Text = "Companies"
        UIComboBoxItem2.Value = "Companies"
        UIComboBoxItem3.FormatStyle.Alpha = 0
        UIComboBoxItem3.IsSeparator = False
        UIComboBoxItem3.Text = "Groups"
        UIComboBoxItem3.Value = "Groups"
        UIComboBoxItem4.FormatStyle.Alpha = 0
        UIComboBoxItem4.IsSeparator = False
        UIComboBoxItem4.Text = "Opportunities"
        UIComboBoxItem4.Value = "Opportunities"
        UIComboBoxItem5.FormatStyle.Alpha = 0
        UIComboBoxItem5.IsSeparator = False
        UIComboBoxItem5.Text = "Opportunities Contacts"
        UIComboBoxItem5.Value = "OpportunitiesContacts"
        Me.cboEntityType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2, UIComboBoxItem3, UIComboBoxItem4, UIComboBoxItem5})
        Me.cboEntityType.Location = New System.Drawing.Point(318, 64)
        Me.cboEntityType.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboEntityType.Name = "cboEntityType"
        Me.cboEntityType.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Office2007
        Me.cboEntityType.Size = New System.Drawing.Size(97, 21)
        Me.cboEntityType.TabIndex = 2
        Me.cboEntityType.Tag = ""
        '
        'chkUnique
        '
        Me.chkUnique.EditValue = True
        Me.chkUnique.Location = New System.Drawing.Point(16, 30)
        Me.chkUnique.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkUnique.Name = "chkUnique"
        Me.chkUnique.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUnique.Properties.Appearance.Options.UseBackColor = True
        Me.chkUnique.Properties.Caption = "Make a unique document for each contact."
        Me.chkUnique.Size = New System.Drawing.Size(231, 20)
        Me.chkUnique.TabIndex = 6
        '
        'btnSelectEmailTemplate
        '
        Me.btnSelectEmailTemplate.Enabled = False
        Me.btnSelectEmailTemplate.Font = New System.Drawing.Font("Verdana", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectEmailTemplate.Location = New System.Drawing.Point(236, 143)
        Me.btnSelectEmailTemplate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSelectEmailTemplate.Name = "btnSelectEmailTemplate"
        Me.btnSelectEmailTemplate.Size = New System.Drawing.Size(179, 22)
        Me.btnSelectEmailTemplate.TabIndex = 139
        Me.btnSelectEmailTemplate.Text = "..."
        '
        'cboDocumentType
        '
        Me.cboDocumentType.BackColor = System.Drawing.Color.White
        Me.cboDocumentType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UIComboBoxItem6.FormatStyle.Alpha = 0
        UIComboBoxItem6.IsSeparator = False
        UIComboBoxItem6.Text = "Same As template"
        UIComboBoxItem6.Value = "Same As template"
        UIComboBoxItem7.FormatStyle.Alpha = 0
        UIComboBoxItem7.IsSeparator = False
        UIComboBoxItem7.Text = "Convert to PDF"
        UIComboBoxItem7.Value = "Convert to PDF"
        UIComboBoxItem8.FormatStyle.Alpha = 0
        UIComboBoxItem8.IsSeparator = False
        UIComboBoxItem8.Text = "Convert to DOC"
        UIComboBoxItem8.Value = "Convert to DOC"
        UIComboBoxItem9.FormatStyle.Alpha = 0
        UIComboBoxItem9.IsSeparator = False
        UIComboBoxItem9.Text = "Convert to RTF"
        UIComboBoxItem9.Value = "Convert to RTF"
        UIComboBoxItem10.FormatStyle.Alpha = 0
        UIComboBoxItem10.IsSeparator = False
        UIComboBoxItem10.Text = "Convert to Email.HTM"
        UIComboBoxItem10.Value = "Convert to Email"
        UIComboBoxItem11.FormatStyle.Alpha = 0
        UIComboBoxItem11.IsSeparator = False
        UIComboBoxItem11.Text = "Convert to Word.PDF"
        UIComboBoxItem11.Value = "Convert to Word.PDF"
        Me.cboDocumentType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem6, UIComboBoxItem7, UIComboBoxItem8, UIComboBoxItem9, UIComboBoxItem10, UIComboBoxItem11})
        Me.cboDocumentType.Location = New System.Drawing.Point(103, 144)
        Me.cboDocumentType.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboDocumentType.Name = "cboDocumentType"
        Me.cboDocumentType.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Office2007
        Me.cboDocumentType.Size = New System.Drawing.Size(127, 21)
        Me.cboDocumentType.TabIndex = 4
        Me.cboDocumentType.Tag = ""
        '
        'cboDocumentAction
        '
        Me.cboDocumentAction.BackColor = System.Drawing.Color.White
        Me.cboDocumentAction.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UIComboBoxItem12.FormatStyle.Alpha = 0
        UIComboBoxItem12.IsSeparator = False
        UIComboBoxItem12.Text = "No Action"
        UIComboBoxItem12.Value = "No Action"
        UIComboBoxItem13.FormatStyle.Alpha = 0
        UIComboBoxItem13.IsSeparator = False
        UIComboBoxItem13.Text = "Open document"
        UIComboBoxItem13.Value = "Open document"
        UIComboBoxItem14.FormatStyle.Alpha = 0
        UIComboBoxItem14.IsSeparator = False
        UIComboBoxItem14.Text = "Email as attachment"
        UIComboBoxItem14.Value = "Email as attachment"
        UIComboBoxItem15.FormatStyle.Alpha = 0
        UIComboBoxItem15.IsSeparator = False
        UIComboBoxItem15.Text = "Email as body"
        UIComboBoxItem15.Value = "Email as body"
        UIComboBoxItem16.FormatStyle.Alpha = 0
        UIComboBoxItem16.IsSeparator = False
        UIComboBoxItem16.Text = "Print Document"
        UIComboBoxItem16.Value = "Print Document"
        UIComboBoxItem17.FormatStyle.Alpha = 0
        UIComboBoxItem17.IsSeparator = False
        UIComboBoxItem17.Text = "Fax Document"
        UIComboBoxItem17.Value = "Fax Document"
        UIComboBoxItem18.FormatStyle.Alpha = 0
        UIComboBoxItem18.IsSeparator = False
        UIComboBoxItem18.Text = "Save As"
        UIComboBoxItem18.Value = "Save As"
        Me.cboDocumentAction.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem12, UIComboBoxItem13, UIComboBoxItem14, UIComboBoxItem15, UIComboBoxItem16, UIComboBoxItem17, UIComboBoxItem18})
        Me.cboDocumentAction.Location = New System.Drawing.Point(103, 116)
        Me.cboDocumentAction.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboDocumentAction.Name = "cboDocumentAction"
        Me.cboDocumentAction.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Office2007
        Me.cboDocumentAction.Size = New System.Drawing.Size(127, 21)
        Me.cboDocumentAction.TabIndex = 5
        Me.cboDocumentAction.Tag = ""
        '
        'chkCreateHistory
        '
        Me.chkCreateHistory.EditValue = True
        Me.chkCreateHistory.Location = New System.Drawing.Point(16, 180)
        Me.chkCreateHistory.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkCreateHistory.Name = "chkCreateHistory"
        Me.chkCreateHistory.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCreateHistory.Properties.Appearance.Options.UseBackColor = True
        Me.chkCreateHistory.Properties.Caption = "Create a history this document was created/attached"
        Me.chkCreateHistory.Size = New System.Drawing.Size(283, 20)
        Me.chkCreateHistory.TabIndex = 7
        '
        'chkAttach
        '
        Me.chkAttach.EditValue = True
        Me.chkAttach.Location = New System.Drawing.Point(16, 57)
        Me.chkAttach.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkAttach.Name = "chkAttach"
        Me.chkAttach.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAttach.Properties.Appearance.Options.UseBackColor = True
        Me.chkAttach.Properties.Caption = "Attach to:"
        Me.chkAttach.Size = New System.Drawing.Size(75, 20)
        Me.chkAttach.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(19, 119)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Action to take:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(52, 149)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Format:"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "tb_Word.png")
        Me.ImageList1.Images.SetKeyName(1, "report.png")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'chkAttachContacts
        '
        Me.chkAttachContacts.EditValue = True
        Me.chkAttachContacts.Location = New System.Drawing.Point(101, 57)
        Me.chkAttachContacts.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkAttachContacts.Name = "chkAttachContacts"
        Me.chkAttachContacts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAttachContacts.Properties.Appearance.Options.UseBackColor = True
        Me.chkAttachContacts.Properties.Caption = "Contacts"
        Me.chkAttachContacts.Size = New System.Drawing.Size(69, 20)
        Me.chkAttachContacts.TabIndex = 1
        '
        'chkAttachCompanies
        '
        Me.chkAttachCompanies.EditValue = True
        Me.chkAttachCompanies.Location = New System.Drawing.Point(235, 57)
        Me.chkAttachCompanies.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkAttachCompanies.Name = "chkAttachCompanies"
        Me.chkAttachCompanies.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAttachCompanies.Properties.Appearance.Options.UseBackColor = True
        Me.chkAttachCompanies.Properties.Caption = "Companies"
        Me.chkAttachCompanies.Size = New System.Drawing.Size(78, 20)
        Me.chkAttachCompanies.TabIndex = 3
        '
        'chkAttachGroups
        '
        Me.chkAttachGroups.EditValue = True
        Me.chkAttachGroups.Location = New System.Drawing.Point(172, 57)
        Me.chkAttachGroups.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkAttachGroups.Name = "chkAttachGroups"
        Me.chkAttachGroups.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAttachGroups.Properties.Appearance.Options.UseBackColor = True
        Me.chkAttachGroups.Properties.Caption = "Groups"
        Me.chkAttachGroups.Size = New System.Drawing.Size(60, 20)
        Me.chkAttachGroups.TabIndex = 2
        '
        'btnSelectNone
        '
        Me.btnSelectNone.Location = New System.Drawing.Point(319, 133)
        Me.btnSelectNone.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.Size = New System.Drawing.Size(97, 25)
        Me.btnSelectNone.TabIndex = 150
        Me.btnSelectNone.Text = "Select None"
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Location = New System.Drawing.Point(319, 104)
        Me.btnSelectAll.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(97, 25)
        Me.btnSelectAll.TabIndex = 149
        Me.btnSelectAll.Text = "Select All"
        '
        'lblCounter
        '
        Me.lblCounter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCounter.AutoSize = True
        Me.lblCounter.BackColor = System.Drawing.Color.Transparent
        Me.lblCounter.Location = New System.Drawing.Point(523, 48)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(59, 13)
        Me.lblCounter.TabIndex = 152
        Me.lblCounter.Text = "Row 1 of 1"
        Me.lblCounter.Visible = False
        '
        'chkAutoExpand
        '
        Me.chkAutoExpand.EditValue = True
        Me.chkAutoExpand.Location = New System.Drawing.Point(16, 205)
        Me.chkAutoExpand.Name = "chkAutoExpand"
        Me.chkAutoExpand.Properties.Caption = "Auto-expand the table on the template to fit all line items"
        Me.chkAutoExpand.Size = New System.Drawing.Size(300, 20)
        Me.chkAutoExpand.TabIndex = 8
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hidden
        Me.uiBtnCancel.ImageOptions.ImageIndex = 1
        Me.uiBtnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.uiBtnCancel.Location = New System.Drawing.Point(729, 40)
        Me.uiBtnCancel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnCancel.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnCancel.MaximumSize = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.MinimumSize = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        '
        'btnCreate
        '
        Me.btnCreate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCreate.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCreate.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hidden
        Me.btnCreate.ImageOptions.ImageIndex = 0
        Me.btnCreate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnCreate.Location = New System.Drawing.Point(615, 40)
        Me.btnCreate.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCreate.LookAndFeel.UseWindowsXPTheme = True
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(100, 30)
        Me.btnCreate.TabIndex = 0
        Me.btnCreate.Text = "Create"
        '
        'chkUseSettingForAllRows
        '
        Me.chkUseSettingForAllRows.EditValue = True
        Me.chkUseSettingForAllRows.Location = New System.Drawing.Point(16, 282)
        Me.chkUseSettingForAllRows.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkUseSettingForAllRows.Name = "chkUseSettingForAllRows"
        Me.chkUseSettingForAllRows.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUseSettingForAllRows.Properties.Appearance.Options.UseBackColor = True
        Me.chkUseSettingForAllRows.Properties.Caption = "Use these setting for all rows ( Off prompts for each row)"
        Me.chkUseSettingForAllRows.Size = New System.Drawing.Size(302, 20)
        Me.chkUseSettingForAllRows.TabIndex = 12
        '
        'cboDocNameUseField
        '
        Me.cboDocNameUseField.BackColor = System.Drawing.Color.White
        Me.cboDocNameUseField.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboDocNameUseField.Enabled = False
        Me.cboDocNameUseField.Location = New System.Drawing.Point(253, 254)
        Me.cboDocNameUseField.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboDocNameUseField.Name = "cboDocNameUseField"
        Me.cboDocNameUseField.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Office2007
        Me.cboDocNameUseField.Size = New System.Drawing.Size(138, 21)
        Me.cboDocNameUseField.TabIndex = 11
        Me.cboDocNameUseField.Tag = ""
        '
        'chkDocNameUseField
        '
        Me.chkDocNameUseField.Location = New System.Drawing.Point(16, 256)
        Me.chkDocNameUseField.Name = "chkDocNameUseField"
        Me.chkDocNameUseField.Properties.Caption = "Use field for the document name"
        Me.chkDocNameUseField.Size = New System.Drawing.Size(182, 20)
        Me.chkDocNameUseField.TabIndex = 10
        '
        'chkDocNameAppendDate
        '
        Me.chkDocNameAppendDate.Location = New System.Drawing.Point(16, 231)
        Me.chkDocNameAppendDate.Name = "chkDocNameAppendDate"
        Me.chkDocNameAppendDate.Properties.Caption = "Append the date to the end of the document"
        Me.chkDocNameAppendDate.Size = New System.Drawing.Size(242, 20)
        Me.chkDocNameAppendDate.TabIndex = 9
        '
        'lstTemplates
        '
        Me.lstTemplates.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.lstTemplates.ImageList = Me.ImageList1
        Me.lstTemplates.Location = New System.Drawing.Point(12, 10)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.Size = New System.Drawing.Size(383, 483)
        Me.lstTemplates.TabIndex = 0
        '
        'imgButtons
        '
        Me.imgButtons.ImageStream = CType(resources.GetObject("imgButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtons.TransparentColor = System.Drawing.Color.Magenta
        Me.imgButtons.Images.SetKeyName(0, "tb_New.png")
        Me.imgButtons.Images.SetKeyName(1, "tb_Edit.png")
        Me.imgButtons.Images.SetKeyName(2, "tb_Delete.png")
        Me.imgButtons.Images.SetKeyName(3, "tb_Duplicate.png")
        Me.imgButtons.Images.SetKeyName(4, "tb_checkMark.png")
        Me.imgButtons.Images.SetKeyName(5, "tb_lock_go.png")
        Me.imgButtons.Images.SetKeyName(6, "tb_Pivot.png")
        Me.imgButtons.Images.SetKeyName(7, "tb_Chart.png")
        Me.imgButtons.Images.SetKeyName(8, "cog.png")
        '
        'uiBtnDuplicate
        '
        Me.uiBtnDuplicate.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hidden
        Me.uiBtnDuplicate.ImageOptions.ImageIndex = 3
        Me.uiBtnDuplicate.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnDuplicate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.uiBtnDuplicate.Location = New System.Drawing.Point(240, 41)
        Me.uiBtnDuplicate.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnDuplicate.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnDuplicate.Name = "uiBtnDuplicate"
        Me.uiBtnDuplicate.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.uiBtnDuplicate.Size = New System.Drawing.Size(76, 30)
        Me.uiBtnDuplicate.TabIndex = 9
        Me.uiBtnDuplicate.Text = "Duplicate"
        '
        'UiBtnModify
        '
        Me.UiBtnModify.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hidden
        Me.UiBtnModify.ImageOptions.ImageIndex = 1
        Me.UiBtnModify.ImageOptions.ImageList = Me.imgButtons
        Me.UiBtnModify.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.UiBtnModify.Location = New System.Drawing.Point(160, 41)
        Me.UiBtnModify.LookAndFeel.UseDefaultLookAndFeel = False
        Me.UiBtnModify.LookAndFeel.UseWindowsXPTheme = True
        Me.UiBtnModify.Name = "UiBtnModify"
        Me.UiBtnModify.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.UiBtnModify.Size = New System.Drawing.Size(78, 30)
        Me.UiBtnModify.TabIndex = 7
        Me.UiBtnModify.Text = "Modify"
        '
        'uiBtnNew
        '
        Me.uiBtnNew.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hidden
        Me.uiBtnNew.ImageOptions.ImageIndex = 0
        Me.uiBtnNew.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnNew.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.uiBtnNew.Location = New System.Drawing.Point(84, 41)
        Me.uiBtnNew.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnNew.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnNew.Name = "uiBtnNew"
        Me.uiBtnNew.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.uiBtnNew.Size = New System.Drawing.Size(75, 30)
        Me.uiBtnNew.TabIndex = 6
        Me.uiBtnNew.Text = "New"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hidden
        Me.uiBtnRemove.ImageOptions.ImageIndex = 2
        Me.uiBtnRemove.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnRemove.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.uiBtnRemove.Location = New System.Drawing.Point(318, 41)
        Me.uiBtnRemove.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnRemove.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.uiBtnRemove.Size = New System.Drawing.Size(78, 30)
        Me.uiBtnRemove.TabIndex = 8
        Me.uiBtnRemove.Text = "Remove"
        '
        'pnlOptions
        '
        Me.pnlOptions.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlOptions.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlOptions.Appearance.BorderColor = System.Drawing.Color.White
        Me.pnlOptions.Appearance.Options.UseBackColor = True
        Me.pnlOptions.Appearance.Options.UseBorderColor = True
        Me.pnlOptions.Controls.Add(Me.txtFileNamePrefix)
        Me.pnlOptions.Controls.Add(Me.btnLocation)
        Me.pnlOptions.Controls.Add(Me.Label1)
        Me.pnlOptions.Controls.Add(Me.txtLocation)
        Me.pnlOptions.Controls.Add(Me.chkPreviewEmail)
        Me.pnlOptions.Controls.Add(Me.chkUseSettingForAllRows)
        Me.pnlOptions.Controls.Add(Me.chkAttachOpportunities)
        Me.pnlOptions.Controls.Add(Me.cboDocumentType)
        Me.pnlOptions.Controls.Add(Me.cboDocNameUseField)
        Me.pnlOptions.Controls.Add(Me.chkDocNameUseField)
        Me.pnlOptions.Controls.Add(Me.chkDocNameAppendDate)
        Me.pnlOptions.Controls.Add(Me.Label3)
        Me.pnlOptions.Controls.Add(Me.chkAttachGroups)
        Me.pnlOptions.Controls.Add(Me.chkAutoExpand)
        Me.pnlOptions.Controls.Add(Me.chkAttach)
        Me.pnlOptions.Controls.Add(Me.chkAttachContacts)
        Me.pnlOptions.Controls.Add(Me.chkAttachCompanies)
        Me.pnlOptions.Controls.Add(Me.cboDocumentAction)
        Me.pnlOptions.Controls.Add(Me.chkCreateHistory)
        Me.pnlOptions.Controls.Add(Me.btnSelectEmailTemplate)
        Me.pnlOptions.Controls.Add(Me.Label4)
        Me.pnlOptions.Controls.Add(Me.chkUnique)
        Me.pnlOptions.Location = New System.Drawing.Point(410, 186)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(427, 309)
        Me.pnlOptions.TabIndex = 171
        Me.pnlOptions.Text = "Document Options"
        '
        'txtFileNamePrefix
        '
        Me.txtFileNamePrefix.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFileNamePrefix.Enabled = False
        Me.txtFileNamePrefix.Location = New System.Drawing.Point(204, 254)
        Me.txtFileNamePrefix.Name = "txtFileNamePrefix"
        Me.txtFileNamePrefix.Size = New System.Drawing.Size(46, 21)
        Me.txtFileNamePrefix.TabIndex = 157
        '
        'btnLocation
        '
        Me.btnLocation.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLocation.Location = New System.Drawing.Point(391, 83)
        Me.btnLocation.Name = "btnLocation"
        Me.btnLocation.Size = New System.Drawing.Size(25, 23)
        Me.btnLocation.TabIndex = 156
        Me.btnLocation.Text = "..."
        Me.btnLocation.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(46, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 155
        Me.Label1.Text = "Location:"
        '
        'txtLocation
        '
        Me.txtLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLocation.Location = New System.Drawing.Point(103, 85)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.ReadOnly = True
        Me.txtLocation.Size = New System.Drawing.Size(288, 21)
        Me.txtLocation.TabIndex = 154
        '
        'chkPreviewEmail
        '
        Me.chkPreviewEmail.EditValue = True
        Me.chkPreviewEmail.Location = New System.Drawing.Point(236, 117)
        Me.chkPreviewEmail.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkPreviewEmail.Name = "chkPreviewEmail"
        Me.chkPreviewEmail.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPreviewEmail.Properties.Appearance.Options.UseBackColor = True
        Me.chkPreviewEmail.Properties.Caption = "Preview email before sending"
        Me.chkPreviewEmail.Size = New System.Drawing.Size(179, 20)
        Me.chkPreviewEmail.TabIndex = 153
        Me.chkPreviewEmail.Visible = False
        '
        'chkAttachOpportunities
        '
        Me.chkAttachOpportunities.EditValue = True
        Me.chkAttachOpportunities.Location = New System.Drawing.Point(314, 57)
        Me.chkAttachOpportunities.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkAttachOpportunities.Name = "chkAttachOpportunities"
        Me.chkAttachOpportunities.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAttachOpportunities.Properties.Appearance.Options.UseBackColor = True
        Me.chkAttachOpportunities.Properties.Caption = "Opportunities"
        Me.chkAttachOpportunities.Size = New System.Drawing.Size(89, 20)
        Me.chkAttachOpportunities.TabIndex = 152
        '
        'uiBtnOptions
        '
        Me.uiBtnOptions.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hidden
        Me.uiBtnOptions.ImageOptions.ImageIndex = 8
        Me.uiBtnOptions.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnOptions.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.uiBtnOptions.Location = New System.Drawing.Point(410, 41)
        Me.uiBtnOptions.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnOptions.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnOptions.Name = "uiBtnOptions"
        Me.uiBtnOptions.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnOptions.Size = New System.Drawing.Size(90, 30)
        Me.uiBtnOptions.TabIndex = 173
        Me.uiBtnOptions.Text = "Options"
        '
        'uiBtnAddTemplate
        '
        Me.uiBtnAddTemplate.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hidden
        Me.uiBtnAddTemplate.ImageOptions.ImageIndex = 0
        Me.uiBtnAddTemplate.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnAddTemplate.Location = New System.Drawing.Point(12, 41)
        Me.uiBtnAddTemplate.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnAddTemplate.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnAddTemplate.MaximumSize = New System.Drawing.Size(70, 30)
        Me.uiBtnAddTemplate.MinimumSize = New System.Drawing.Size(70, 30)
        Me.uiBtnAddTemplate.Name = "uiBtnAddTemplate"
        Me.uiBtnAddTemplate.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.uiBtnAddTemplate.Size = New System.Drawing.Size(70, 30)
        Me.uiBtnAddTemplate.TabIndex = 172
        Me.uiBtnAddTemplate.Text = "Add"
        '
        'grpWord
        '
        Me.grpWord.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpWord.Appearance.BackColor2 = System.Drawing.Color.White
        Me.grpWord.Appearance.BorderColor = System.Drawing.Color.White
        Me.grpWord.Appearance.Options.UseBackColor = True
        Me.grpWord.Appearance.Options.UseBorderColor = True
        Me.grpWord.Controls.Add(Me.btnDocumentName)
        Me.grpWord.Controls.Add(Me.ListBoxContacts)
        Me.grpWord.Controls.Add(Me.btnSelectNone)
        Me.grpWord.Controls.Add(Me.btnSelectAll)
        Me.grpWord.Controls.Add(Me.cboEntityType)
        Me.grpWord.Controls.Add(Me.txtDocumentname)
        Me.grpWord.Location = New System.Drawing.Point(410, 10)
        Me.grpWord.MaximumSize = New System.Drawing.Size(427, 192)
        Me.grpWord.MinimumSize = New System.Drawing.Size(427, 100)
        Me.grpWord.Name = "grpWord"
        Me.grpWord.Size = New System.Drawing.Size(427, 170)
        Me.grpWord.TabIndex = 172
        Me.grpWord.Text = "Document Name"
        '
        'btnDocumentName
        '
        Me.btnDocumentName.Location = New System.Drawing.Point(318, 30)
        Me.btnDocumentName.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnDocumentName.Name = "btnDocumentName"
        Me.btnDocumentName.Size = New System.Drawing.Size(97, 25)
        Me.btnDocumentName.TabIndex = 152
        Me.btnDocumentName.Text = "Document Name"
        '
        'grpReports
        '
        Me.grpReports.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpReports.Appearance.BackColor2 = System.Drawing.Color.White
        Me.grpReports.Appearance.BorderColor = System.Drawing.Color.White
        Me.grpReports.Appearance.Options.UseBackColor = True
        Me.grpReports.Appearance.Options.UseBorderColor = True
        Me.grpReports.Controls.Add(Me.lblRepAllContacts)
        Me.grpReports.Controls.Add(Me.lblRepCurrentContact)
        Me.grpReports.Controls.Add(Me.btnRepCurrentLookup)
        Me.grpReports.Controls.Add(Me.radRepSelectedCompany)
        Me.grpReports.Controls.Add(Me.radRepSelectedGroup)
        Me.grpReports.Controls.Add(Me.radRepAllContacts)
        Me.grpReports.Controls.Add(Me.radRepCurrentContact)
        Me.grpReports.Controls.Add(Me.UiComboBox1)
        Me.grpReports.Controls.Add(Me.UiComboBox2)
        Me.grpReports.Controls.Add(Me.radRepCurrentLookup)
        Me.grpReports.Location = New System.Drawing.Point(816, 5)
        Me.grpReports.Name = "grpReports"
        Me.grpReports.Size = New System.Drawing.Size(427, 192)
        Me.grpReports.TabIndex = 173
        Me.grpReports.Text = "Report Options"
        Me.grpReports.Visible = False
        '
        'lblRepAllContacts
        '
        Me.lblRepAllContacts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRepAllContacts.AutoSize = True
        Me.lblRepAllContacts.BackColor = System.Drawing.Color.Transparent
        Me.lblRepAllContacts.Location = New System.Drawing.Point(157, 100)
        Me.lblRepAllContacts.Name = "lblRepAllContacts"
        Me.lblRepAllContacts.Size = New System.Drawing.Size(90, 13)
        Me.lblRepAllContacts.TabIndex = 154
        Me.lblRepAllContacts.Text = "lblRepAllContacts"
        '
        'lblRepCurrentContact
        '
        Me.lblRepCurrentContact.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRepCurrentContact.AutoSize = True
        Me.lblRepCurrentContact.BackColor = System.Drawing.Color.Transparent
        Me.lblRepCurrentContact.Location = New System.Drawing.Point(157, 70)
        Me.lblRepCurrentContact.Name = "lblRepCurrentContact"
        Me.lblRepCurrentContact.Size = New System.Drawing.Size(117, 13)
        Me.lblRepCurrentContact.TabIndex = 153
        Me.lblRepCurrentContact.Text = "radRepCurrentContact"
        '
        'btnRepCurrentLookup
        '
        Me.btnRepCurrentLookup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRepCurrentLookup.Location = New System.Drawing.Point(156, 36)
        Me.btnRepCurrentLookup.Name = "btnRepCurrentLookup"
        Me.btnRepCurrentLookup.Size = New System.Drawing.Size(242, 22)
        Me.btnRepCurrentLookup.TabIndex = 13
        Me.btnRepCurrentLookup.Text = "Change lookup"
        Me.btnRepCurrentLookup.UseVisualStyleBackColor = True
        '
        'radRepSelectedCompany
        '
        Me.radRepSelectedCompany.AutoSize = True
        Me.radRepSelectedCompany.Location = New System.Drawing.Point(25, 158)
        Me.radRepSelectedCompany.Name = "radRepSelectedCompany"
        Me.radRepSelectedCompany.Size = New System.Drawing.Size(118, 17)
        Me.radRepSelectedCompany.TabIndex = 11
        Me.radRepSelectedCompany.Text = "Selected Company:"
        Me.radRepSelectedCompany.UseVisualStyleBackColor = True
        '
        'radRepSelectedGroup
        '
        Me.radRepSelectedGroup.AutoSize = True
        Me.radRepSelectedGroup.Location = New System.Drawing.Point(25, 128)
        Me.radRepSelectedGroup.Name = "radRepSelectedGroup"
        Me.radRepSelectedGroup.Size = New System.Drawing.Size(102, 17)
        Me.radRepSelectedGroup.TabIndex = 10
        Me.radRepSelectedGroup.Text = "Selected Group:"
        Me.radRepSelectedGroup.UseVisualStyleBackColor = True
        '
        'radRepAllContacts
        '
        Me.radRepAllContacts.AutoSize = True
        Me.radRepAllContacts.Location = New System.Drawing.Point(25, 98)
        Me.radRepAllContacts.Name = "radRepAllContacts"
        Me.radRepAllContacts.Size = New System.Drawing.Size(82, 17)
        Me.radRepAllContacts.TabIndex = 9
        Me.radRepAllContacts.Text = "All Contacts"
        Me.radRepAllContacts.UseVisualStyleBackColor = True
        '
        'radRepCurrentContact
        '
        Me.radRepCurrentContact.AutoSize = True
        Me.radRepCurrentContact.Location = New System.Drawing.Point(25, 68)
        Me.radRepCurrentContact.Name = "radRepCurrentContact"
        Me.radRepCurrentContact.Size = New System.Drawing.Size(100, 17)
        Me.radRepCurrentContact.TabIndex = 8
        Me.radRepCurrentContact.Text = "CurrentContact"
        Me.radRepCurrentContact.UseVisualStyleBackColor = True
        '
        'UiComboBox1
        '
        Me.UiComboBox1.BackColor = System.Drawing.Color.White
        Me.UiComboBox1.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UIComboBoxItem19.FormatStyle.Alpha = 0
        UIComboBoxItem19.IsSeparator = False
        UIComboBoxItem19.Text = "Same As template"
        UIComboBoxItem19.Value = "Same As template"
        UIComboBoxItem20.FormatStyle.Alpha = 0
        UIComboBoxItem20.IsSeparator = False
        UIComboBoxItem20.Text = "Convert to PDF"
        UIComboBoxItem20.Value = "Convert to PDF"
        UIComboBoxItem21.FormatStyle.Alpha = 0
        UIComboBoxItem21.IsSeparator = False
        UIComboBoxItem21.Text = "Convert to DOC"
        UIComboBoxItem21.Value = "Convert to DOC"
        UIComboBoxItem22.FormatStyle.Alpha = 0
        UIComboBoxItem22.IsSeparator = False
        UIComboBoxItem22.Text = "Convert to RTF"
        UIComboBoxItem22.Value = "Convert to RTF"
        UIComboBoxItem23.FormatStyle.Alpha = 0
        UIComboBoxItem23.IsSeparator = False
        UIComboBoxItem23.Text = "Convert to Email"
        UIComboBoxItem23.Value = "Convert to Email"
        Me.UiComboBox1.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem19, UIComboBoxItem20, UIComboBoxItem21, UIComboBoxItem22, UIComboBoxItem23})
        Me.UiComboBox1.Location = New System.Drawing.Point(157, 155)
        Me.UiComboBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UiComboBox1.Name = "UiComboBox1"
        Me.UiComboBox1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Office2007
        Me.UiComboBox1.Size = New System.Drawing.Size(242, 21)
        Me.UiComboBox1.TabIndex = 6
        Me.UiComboBox1.Tag = ""
        '
        'UiComboBox2
        '
        Me.UiComboBox2.BackColor = System.Drawing.Color.White
        Me.UiComboBox2.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UIComboBoxItem24.FormatStyle.Alpha = 0
        UIComboBoxItem24.IsSeparator = False
        UIComboBoxItem24.Text = "No Action"
        UIComboBoxItem24.Value = "No Action"
        UIComboBoxItem25.FormatStyle.Alpha = 0
        UIComboBoxItem25.IsSeparator = False
        UIComboBoxItem25.Text = "Open document"
        UIComboBoxItem25.Value = "Open document"
        UIComboBoxItem26.FormatStyle.Alpha = 0
        UIComboBoxItem26.IsSeparator = False
        UIComboBoxItem26.Text = "Email as attachment"
        UIComboBoxItem26.Value = "Email as attachment"
        UIComboBoxItem27.FormatStyle.Alpha = 0
        UIComboBoxItem27.IsSeparator = False
        UIComboBoxItem27.Text = "Email as body"
        UIComboBoxItem27.Value = "Email as body"
        UIComboBoxItem28.FormatStyle.Alpha = 0
        UIComboBoxItem28.IsSeparator = False
        UIComboBoxItem28.Text = "Print Document"
        UIComboBoxItem28.Value = "Print Document"
        UIComboBoxItem29.FormatStyle.Alpha = 0
        UIComboBoxItem29.IsSeparator = False
        UIComboBoxItem29.Text = "Fax Document"
        UIComboBoxItem29.Value = "Fax Document"
        Me.UiComboBox2.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem24, UIComboBoxItem25, UIComboBoxItem26, UIComboBoxItem27, UIComboBoxItem28, UIComboBoxItem29})
        Me.UiComboBox2.Location = New System.Drawing.Point(157, 127)
        Me.UiComboBox2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UiComboBox2.Name = "UiComboBox2"
        Me.UiComboBox2.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Office2007
        Me.UiComboBox2.Size = New System.Drawing.Size(242, 21)
        Me.UiComboBox2.TabIndex = 7
        Me.UiComboBox2.Tag = ""
        '
        'radRepCurrentLookup
        '
        Me.radRepCurrentLookup.AutoSize = True
        Me.radRepCurrentLookup.Checked = True
        Me.radRepCurrentLookup.Location = New System.Drawing.Point(25, 39)
        Me.radRepCurrentLookup.Name = "radRepCurrentLookup"
        Me.radRepCurrentLookup.Size = New System.Drawing.Size(99, 17)
        Me.radRepCurrentLookup.TabIndex = 0
        Me.radRepCurrentLookup.TabStop = True
        Me.radRepCurrentLookup.Text = "Current Lookup"
        Me.radRepCurrentLookup.UseVisualStyleBackColor = True
        '
        'ChkUseNewer
        '
        Me.ChkUseNewer.EditValue = True
        Me.ChkUseNewer.Location = New System.Drawing.Point(570, 1)
        Me.ChkUseNewer.Name = "ChkUseNewer"
        Me.ChkUseNewer.Properties.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.ChkUseNewer.Properties.Appearance.Options.UseBackColor = True
        Me.ChkUseNewer.Properties.Caption = "Use the newer ""Create Documents"" style"
        Me.ChkUseNewer.Size = New System.Drawing.Size(231, 20)
        Me.ChkUseNewer.TabIndex = 192
        Me.ChkUseNewer.Visible = False
        '
        'cboRunReportMode
        '
        Me.cboRunReportMode.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboRunReportMode.Location = New System.Drawing.Point(240, 9)
        Me.cboRunReportMode.Name = "cboRunReportMode"
        Me.cboRunReportMode.Size = New System.Drawing.Size(260, 21)
        Me.cboRunReportMode.TabIndex = 246
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(167, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(69, 13)
        Me.Label11.TabIndex = 247
        Me.Label11.Text = "Run Report :"
        '
        'uiBtnAddReport
        '
        Me.uiBtnAddReport.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hidden
        Me.uiBtnAddReport.ImageOptions.ImageIndex = 0
        Me.uiBtnAddReport.ImageOptions.ImageList = Me.imgButtons
        Me.uiBtnAddReport.Location = New System.Drawing.Point(12, 6)
        Me.uiBtnAddReport.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnAddReport.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnAddReport.Name = "uiBtnAddReport"
        Me.uiBtnAddReport.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.uiBtnAddReport.Size = New System.Drawing.Size(147, 30)
        Me.uiBtnAddReport.TabIndex = 248
        Me.uiBtnAddReport.Text = "Add Report"
        '
        'frmDialogPrintEntity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(848, 577)
        Me.Controls.Add(Me.pnlOptions)
        Me.Controls.Add(Me.grpWord)
        Me.Controls.Add(Me.lstTemplates)
        Me.Controls.Add(Me.grpReports)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "frmDialogPrintEntity"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Templates"
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.Controls.SetChildIndex(Me.grpReports, 0)
        Me.Controls.SetChildIndex(Me.lstTemplates, 0)
        Me.Controls.SetChildIndex(Me.grpWord, 0)
        Me.Controls.SetChildIndex(Me.pnlOptions, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        Me.pnlBottonMaster.PerformLayout()
        CType(Me.chkUnique.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCreateHistory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAttach.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAttachContacts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAttachCompanies.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAttachGroups.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoExpand.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseSettingForAllRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocNameUseField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocNameAppendDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOptions.ResumeLayout(False)
        Me.pnlOptions.PerformLayout()
        CType(Me.chkPreviewEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAttachOpportunities.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWord.ResumeLayout(False)
        Me.grpWord.PerformLayout()
        CType(Me.grpReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReports.ResumeLayout(False)
        Me.grpReports.PerformLayout()
        CType(Me.ChkUseNewer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
