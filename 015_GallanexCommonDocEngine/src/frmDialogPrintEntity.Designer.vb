Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls


Partial Class frmDialogPrintEntity
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDialogPrintEntity))
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem8 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem26 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem27 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem28 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem29 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem30 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem31 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem32 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem17 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem18 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem19 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem20 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem21 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem22 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem10 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem11 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem12 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem13 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem14 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem15 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem16 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Me.ListBoxContacts = New System.Windows.Forms.CheckedListBox
        Me.txtDocumentname = New System.Windows.Forms.TextBox
        Me.cboEntityType = New Janus.Windows.EditControls.UIComboBox
        Me.chkUnique = New DevExpress.XtraEditors.CheckEdit
        Me.btnSelectEmailTemplate = New Janus.Windows.EditControls.UIButton
        Me.cboBefore = New Janus.Windows.EditControls.UIComboBox
        Me.cboAfter = New Janus.Windows.EditControls.UIComboBox
        Me.chkCreateHistory = New DevExpress.XtraEditors.CheckEdit
        Me.chkAttach = New DevExpress.XtraEditors.CheckEdit
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.chkAttachContacts = New DevExpress.XtraEditors.CheckEdit
        Me.chkAttachCompanies = New DevExpress.XtraEditors.CheckEdit
        Me.chkAttachGroups = New DevExpress.XtraEditors.CheckEdit
        Me.btnSelectNone = New Janus.Windows.EditControls.UIButton
        Me.btnSelectAll = New Janus.Windows.EditControls.UIButton
        Me.lblCounter = New System.Windows.Forms.Label
        Me.chkAutoExpand = New DevExpress.XtraEditors.CheckEdit
        Me.uiBtnCancel = New DevExpress.XtraEditors.DropDownButton
        Me.btnCreate = New DevExpress.XtraEditors.DropDownButton
        Me.chkUseSettingForAllRows = New DevExpress.XtraEditors.CheckEdit
        Me.cboDocNameUseField = New Janus.Windows.EditControls.UIComboBox
        Me.chkDocNameUseField = New DevExpress.XtraEditors.CheckEdit
        Me.chkDocNameAppendDate = New DevExpress.XtraEditors.CheckEdit
        Me.lstTemplates = New DevExpress.XtraEditors.ImageListBoxControl
        Me.imgButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.uiBtnDuplicate = New DevExpress.XtraEditors.DropDownButton
        Me.UiBtnModify = New DevExpress.XtraEditors.DropDownButton
        Me.uiBtnNew = New DevExpress.XtraEditors.DropDownButton
        Me.uiBtnRemove = New DevExpress.XtraEditors.DropDownButton
        Me.pnlOptions = New DevExpress.XtraEditors.GroupControl
        Me.chkPreviewEmail = New DevExpress.XtraEditors.CheckEdit
        Me.chkAttachOpportunities = New DevExpress.XtraEditors.CheckEdit
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.uiBtnOptions = New DevExpress.XtraEditors.DropDownButton
        Me.uiBtnAddTemplate = New DevExpress.XtraEditors.DropDownButton
        Me.grpWord = New DevExpress.XtraEditors.GroupControl
        Me.btnDocumentName = New Janus.Windows.EditControls.UIButton
        Me.grpReports = New DevExpress.XtraEditors.GroupControl
        Me.lblRepAllContacts = New System.Windows.Forms.Label
        Me.lblRepCurrentContact = New System.Windows.Forms.Label
        Me.btnRepCurrentLookup = New System.Windows.Forms.Button
        Me.radRepSelectedCompany = New System.Windows.Forms.RadioButton
        Me.radRepSelectedGroup = New System.Windows.Forms.RadioButton
        Me.radRepAllContacts = New System.Windows.Forms.RadioButton
        Me.radRepCurrentContact = New System.Windows.Forms.RadioButton
        Me.UiComboBox1 = New Janus.Windows.EditControls.UIComboBox
        Me.UiComboBox2 = New Janus.Windows.EditControls.UIComboBox
        Me.radRepCurrentLookup = New System.Windows.Forms.RadioButton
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
        Me.Panel2.SuspendLayout()
        CType(Me.grpWord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWord.SuspendLayout()
        CType(Me.grpReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReports.SuspendLayout()
        Me.SuspendLayout()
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
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.IsSeparator = False
        UiComboBoxItem1.Text = "Contacts"
        UiComboBoxItem1.Value = "Contacts"
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.IsSeparator = False
        UiComboBoxItem2.Text = "Companies"
        UiComboBoxItem2.Value = "Companies"
        UiComboBoxItem3.FormatStyle.Alpha = 0
        UiComboBoxItem3.IsSeparator = False
        UiComboBoxItem3.Text = "Groups"
        UiComboBoxItem3.Value = "Groups"
        UiComboBoxItem4.FormatStyle.Alpha = 0
        UiComboBoxItem4.IsSeparator = False
        UiComboBoxItem4.Text = "Opportunities"
        UiComboBoxItem4.Value = "Opportunities"
        UiComboBoxItem8.FormatStyle.Alpha = 0
        UiComboBoxItem8.IsSeparator = False
        UiComboBoxItem8.Text = "Opportunities Contacts"
        UiComboBoxItem8.Value = "OpportunitiesContacts"
        Me.cboEntityType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2, UiComboBoxItem3, UiComboBoxItem4, UiComboBoxItem8})
        Me.cboEntityType.Location = New System.Drawing.Point(318, 64)
        Me.cboEntityType.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboEntityType.Name = "cboEntityType"
        Me.cboEntityType.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.cboEntityType.Size = New System.Drawing.Size(97, 21)
        Me.cboEntityType.TabIndex = 2
        Me.cboEntityType.Tag = ""
        Me.cboEntityType.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'chkUnique
        '
        Me.chkUnique.EditValue = True
        Me.chkUnique.Location = New System.Drawing.Point(18, 30)
        Me.chkUnique.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkUnique.Name = "chkUnique"
        Me.chkUnique.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUnique.Properties.Appearance.Options.UseBackColor = True
        Me.chkUnique.Properties.Caption = "Make a unique document for each contact."
        Me.chkUnique.Size = New System.Drawing.Size(231, 19)
        Me.chkUnique.TabIndex = 6
        '
        'btnSelectEmailTemplate
        '
        Me.btnSelectEmailTemplate.Enabled = False
        Me.btnSelectEmailTemplate.Font = New System.Drawing.Font("Verdana", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectEmailTemplate.Location = New System.Drawing.Point(236, 119)
        Me.btnSelectEmailTemplate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSelectEmailTemplate.Name = "btnSelectEmailTemplate"
        Me.btnSelectEmailTemplate.Size = New System.Drawing.Size(179, 22)
        Me.btnSelectEmailTemplate.TabIndex = 139
        Me.btnSelectEmailTemplate.Text = "..."
        '
        'cboBefore
        '
        Me.cboBefore.BackColor = System.Drawing.Color.White
        Me.cboBefore.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UiComboBoxItem17.FormatStyle.Alpha = 0
        UiComboBoxItem17.IsSeparator = False
        UiComboBoxItem17.Text = "Same As template"
        UiComboBoxItem17.Value = "Same As template"
        UiComboBoxItem18.FormatStyle.Alpha = 0
        UiComboBoxItem18.IsSeparator = False
        UiComboBoxItem18.Text = "Convert to PDF"
        UiComboBoxItem18.Value = "Convert to PDF"
        UiComboBoxItem19.FormatStyle.Alpha = 0
        UiComboBoxItem19.IsSeparator = False
        UiComboBoxItem19.Text = "Convert to DOC"
        UiComboBoxItem19.Value = "Convert to DOC"
        UiComboBoxItem20.FormatStyle.Alpha = 0
        UiComboBoxItem20.IsSeparator = False
        UiComboBoxItem20.Text = "Convert to RTF"
        UiComboBoxItem20.Value = "Convert to RTF"
        UiComboBoxItem21.FormatStyle.Alpha = 0
        UiComboBoxItem21.IsSeparator = False
        UiComboBoxItem21.Text = "Convert to Email"
        UiComboBoxItem21.Value = "Convert to Email"
        UiComboBoxItem22.FormatStyle.Alpha = 0
        UiComboBoxItem22.IsSeparator = False
        UiComboBoxItem22.Text = "Convert to Word.PDF"
        UiComboBoxItem22.Value = "Convert to Word.PDF"
        Me.cboBefore.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem17, UiComboBoxItem18, UiComboBoxItem19, UiComboBoxItem20, UiComboBoxItem21, UiComboBoxItem22})
        Me.cboBefore.Location = New System.Drawing.Point(103, 120)
        Me.cboBefore.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboBefore.Name = "cboBefore"
        Me.cboBefore.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.cboBefore.Size = New System.Drawing.Size(127, 21)
        Me.cboBefore.TabIndex = 4
        Me.cboBefore.Tag = ""
        Me.cboBefore.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'cboAfter
        '
        Me.cboAfter.BackColor = System.Drawing.Color.White
        Me.cboAfter.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UiComboBoxItem5.FormatStyle.Alpha = 0
        UiComboBoxItem5.IsSeparator = False
        UiComboBoxItem5.Text = "No Action"
        UiComboBoxItem5.Value = "No Action"
        UiComboBoxItem26.FormatStyle.Alpha = 0
        UiComboBoxItem26.IsSeparator = False
        UiComboBoxItem26.Text = "Open document"
        UiComboBoxItem26.Value = "Open document"
        UiComboBoxItem27.FormatStyle.Alpha = 0
        UiComboBoxItem27.IsSeparator = False
        UiComboBoxItem27.Text = "Email as attachment"
        UiComboBoxItem27.Value = "Email as attachment"
        UiComboBoxItem28.FormatStyle.Alpha = 0
        UiComboBoxItem28.IsSeparator = False
        UiComboBoxItem28.Text = "Email as body"
        UiComboBoxItem28.Value = "Email as body"
        UiComboBoxItem29.FormatStyle.Alpha = 0
        UiComboBoxItem29.IsSeparator = False
        UiComboBoxItem29.Text = "Print Document"
        UiComboBoxItem29.Value = "Print Document"
        UiComboBoxItem30.FormatStyle.Alpha = 0
        UiComboBoxItem30.IsSeparator = False
        UiComboBoxItem30.Text = "Fax Document"
        UiComboBoxItem30.Value = "Fax Document"
        Me.cboAfter.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem5, UiComboBoxItem26, UiComboBoxItem27, UiComboBoxItem28, UiComboBoxItem29, UiComboBoxItem30})
        Me.cboAfter.Location = New System.Drawing.Point(103, 92)
        Me.cboAfter.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboAfter.Name = "cboAfter"
        Me.cboAfter.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.cboAfter.Size = New System.Drawing.Size(127, 21)
        Me.cboAfter.TabIndex = 5
        Me.cboAfter.Tag = ""
        Me.cboAfter.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'chkCreateHistory
        '
        Me.chkCreateHistory.EditValue = True
        Me.chkCreateHistory.Location = New System.Drawing.Point(16, 156)
        Me.chkCreateHistory.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkCreateHistory.Name = "chkCreateHistory"
        Me.chkCreateHistory.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCreateHistory.Properties.Appearance.Options.UseBackColor = True
        Me.chkCreateHistory.Properties.Caption = "Create a history this document was created/attached"
        Me.chkCreateHistory.Size = New System.Drawing.Size(283, 19)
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
        Me.chkAttach.Size = New System.Drawing.Size(75, 19)
        Me.chkAttach.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(19, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Action to take:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(52, 125)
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
        Me.chkAttachContacts.Size = New System.Drawing.Size(69, 19)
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
        Me.chkAttachCompanies.Size = New System.Drawing.Size(78, 19)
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
        Me.chkAttachGroups.Size = New System.Drawing.Size(60, 19)
        Me.chkAttachGroups.TabIndex = 2
        '
        'btnSelectNone
        '
        Me.btnSelectNone.Location = New System.Drawing.Point(319, 154)
        Me.btnSelectNone.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.Size = New System.Drawing.Size(97, 25)
        Me.btnSelectNone.TabIndex = 150
        Me.btnSelectNone.Text = "Select None"
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Location = New System.Drawing.Point(319, 125)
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
        Me.lblCounter.Location = New System.Drawing.Point(525, 16)
        Me.lblCounter.Name = "lblCounter"
        Me.lblCounter.Size = New System.Drawing.Size(59, 13)
        Me.lblCounter.TabIndex = 152
        Me.lblCounter.Text = "Row 1 of 1"
        Me.lblCounter.Visible = False
        '
        'chkAutoExpand
        '
        Me.chkAutoExpand.EditValue = True
        Me.chkAutoExpand.Location = New System.Drawing.Point(16, 181)
        Me.chkAutoExpand.Name = "chkAutoExpand"
        Me.chkAutoExpand.Properties.Caption = "Auto-expand the table on the template to fit all line items"
        Me.chkAutoExpand.Size = New System.Drawing.Size(300, 19)
        Me.chkAutoExpand.TabIndex = 8
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.ImageIndex = 1
        Me.uiBtnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnCancel.Location = New System.Drawing.Point(729, 6)
        Me.uiBtnCancel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnCancel.MaximumSize = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.MinimumSize = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnCancel.ShowArrowButton = False
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        '
        'btnCreate
        '
        Me.btnCreate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCreate.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCreate.ImageIndex = 0
        Me.btnCreate.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCreate.Location = New System.Drawing.Point(615, 6)
        Me.btnCreate.LookAndFeel.UseWindowsXPTheme = True
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnCreate.ShowArrowButton = False
        Me.btnCreate.Size = New System.Drawing.Size(100, 30)
        Me.btnCreate.TabIndex = 0
        Me.btnCreate.Text = "Create"
        '
        'chkUseSettingForAllRows
        '
        Me.chkUseSettingForAllRows.EditValue = True
        Me.chkUseSettingForAllRows.Location = New System.Drawing.Point(16, 258)
        Me.chkUseSettingForAllRows.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkUseSettingForAllRows.Name = "chkUseSettingForAllRows"
        Me.chkUseSettingForAllRows.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUseSettingForAllRows.Properties.Appearance.Options.UseBackColor = True
        Me.chkUseSettingForAllRows.Properties.Caption = "Use these setting for all rows ( Off prompts for each row)"
        Me.chkUseSettingForAllRows.Size = New System.Drawing.Size(302, 19)
        Me.chkUseSettingForAllRows.TabIndex = 12
        '
        'cboDocNameUseField
        '
        Me.cboDocNameUseField.BackColor = System.Drawing.Color.White
        Me.cboDocNameUseField.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboDocNameUseField.Enabled = False
        Me.cboDocNameUseField.Location = New System.Drawing.Point(215, 230)
        Me.cboDocNameUseField.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboDocNameUseField.Name = "cboDocNameUseField"
        Me.cboDocNameUseField.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.cboDocNameUseField.Size = New System.Drawing.Size(138, 21)
        Me.cboDocNameUseField.TabIndex = 11
        Me.cboDocNameUseField.Tag = ""
        Me.cboDocNameUseField.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'chkDocNameUseField
        '
        Me.chkDocNameUseField.Location = New System.Drawing.Point(16, 232)
        Me.chkDocNameUseField.Name = "chkDocNameUseField"
        Me.chkDocNameUseField.Properties.Caption = "Use field for the document name"
        Me.chkDocNameUseField.Size = New System.Drawing.Size(182, 19)
        Me.chkDocNameUseField.TabIndex = 10
        '
        'chkDocNameAppendDate
        '
        Me.chkDocNameAppendDate.Location = New System.Drawing.Point(16, 207)
        Me.chkDocNameAppendDate.Name = "chkDocNameAppendDate"
        Me.chkDocNameAppendDate.Properties.Caption = "Append the date to the end of the document"
        Me.chkDocNameAppendDate.Size = New System.Drawing.Size(242, 19)
        Me.chkDocNameAppendDate.TabIndex = 9
        '
        'lstTemplates
        '
        Me.lstTemplates.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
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
        Me.uiBtnDuplicate.ImageIndex = 3
        Me.uiBtnDuplicate.ImageList = Me.imgButtons
        Me.uiBtnDuplicate.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnDuplicate.Location = New System.Drawing.Point(240, 6)
        Me.uiBtnDuplicate.Name = "uiBtnDuplicate"
        Me.uiBtnDuplicate.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnDuplicate.ShowArrowButton = False
        Me.uiBtnDuplicate.Size = New System.Drawing.Size(70, 30)
        Me.uiBtnDuplicate.TabIndex = 9
        Me.uiBtnDuplicate.Text = "Duplicate"
        '
        'UiBtnModify
        '
        Me.UiBtnModify.ImageIndex = 1
        Me.UiBtnModify.ImageList = Me.imgButtons
        Me.UiBtnModify.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.UiBtnModify.Location = New System.Drawing.Point(164, 6)
        Me.UiBtnModify.Name = "UiBtnModify"
        Me.UiBtnModify.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UiBtnModify.ShowArrowButton = False
        Me.UiBtnModify.Size = New System.Drawing.Size(70, 30)
        Me.UiBtnModify.TabIndex = 7
        Me.UiBtnModify.Text = "Modify"
        '
        'uiBtnNew
        '
        Me.uiBtnNew.ImageIndex = 0
        Me.uiBtnNew.ImageList = Me.imgButtons
        Me.uiBtnNew.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnNew.Location = New System.Drawing.Point(88, 6)
        Me.uiBtnNew.Name = "uiBtnNew"
        Me.uiBtnNew.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnNew.ShowArrowButton = False
        Me.uiBtnNew.Size = New System.Drawing.Size(70, 30)
        Me.uiBtnNew.TabIndex = 6
        Me.uiBtnNew.Text = "New"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.ImageIndex = 2
        Me.uiBtnRemove.ImageList = Me.imgButtons
        Me.uiBtnRemove.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnRemove.Location = New System.Drawing.Point(316, 6)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnRemove.ShowArrowButton = False
        Me.uiBtnRemove.Size = New System.Drawing.Size(70, 30)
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
        Me.pnlOptions.Controls.Add(Me.chkPreviewEmail)
        Me.pnlOptions.Controls.Add(Me.chkUseSettingForAllRows)
        Me.pnlOptions.Controls.Add(Me.chkAttachOpportunities)
        Me.pnlOptions.Controls.Add(Me.cboBefore)
        Me.pnlOptions.Controls.Add(Me.cboDocNameUseField)
        Me.pnlOptions.Controls.Add(Me.chkDocNameUseField)
        Me.pnlOptions.Controls.Add(Me.chkDocNameAppendDate)
        Me.pnlOptions.Controls.Add(Me.Label3)
        Me.pnlOptions.Controls.Add(Me.chkAttachGroups)
        Me.pnlOptions.Controls.Add(Me.chkAutoExpand)
        Me.pnlOptions.Controls.Add(Me.chkAttach)
        Me.pnlOptions.Controls.Add(Me.chkAttachContacts)
        Me.pnlOptions.Controls.Add(Me.chkAttachCompanies)
        Me.pnlOptions.Controls.Add(Me.cboAfter)
        Me.pnlOptions.Controls.Add(Me.chkCreateHistory)
        Me.pnlOptions.Controls.Add(Me.btnSelectEmailTemplate)
        Me.pnlOptions.Controls.Add(Me.Label4)
        Me.pnlOptions.Controls.Add(Me.chkUnique)
        Me.pnlOptions.Location = New System.Drawing.Point(410, 211)
        Me.pnlOptions.LookAndFeel.UseWindowsXPTheme = True
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(427, 284)
        Me.pnlOptions.TabIndex = 171
        Me.pnlOptions.Text = "Document Options"
        '
        'chkPreviewEmail
        '
        Me.chkPreviewEmail.EditValue = True
        Me.chkPreviewEmail.Location = New System.Drawing.Point(236, 93)
        Me.chkPreviewEmail.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkPreviewEmail.Name = "chkPreviewEmail"
        Me.chkPreviewEmail.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPreviewEmail.Properties.Appearance.Options.UseBackColor = True
        Me.chkPreviewEmail.Properties.Caption = "Preview email before sending"
        Me.chkPreviewEmail.Size = New System.Drawing.Size(179, 19)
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
        Me.chkAttachOpportunities.Size = New System.Drawing.Size(89, 19)
        Me.chkAttachOpportunities.TabIndex = 152
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel2.Controls.Add(Me.uiBtnOptions)
        Me.Panel2.Controls.Add(Me.uiBtnAddTemplate)
        Me.Panel2.Controls.Add(Me.lblCounter)
        Me.Panel2.Controls.Add(Me.btnCreate)
        Me.Panel2.Controls.Add(Me.uiBtnDuplicate)
        Me.Panel2.Controls.Add(Me.uiBtnCancel)
        Me.Panel2.Controls.Add(Me.uiBtnRemove)
        Me.Panel2.Controls.Add(Me.uiBtnNew)
        Me.Panel2.Controls.Add(Me.UiBtnModify)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 501)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(848, 47)
        Me.Panel2.TabIndex = 172
        '
        'uiBtnOptions
        '
        Me.uiBtnOptions.ImageIndex = 8
        Me.uiBtnOptions.ImageList = Me.imgButtons
        Me.uiBtnOptions.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnOptions.Location = New System.Drawing.Point(404, 6)
        Me.uiBtnOptions.Name = "uiBtnOptions"
        Me.uiBtnOptions.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnOptions.ShowArrowButton = False
        Me.uiBtnOptions.Size = New System.Drawing.Size(91, 30)
        Me.uiBtnOptions.TabIndex = 173
        Me.uiBtnOptions.Text = "Options"
        '
        'uiBtnAddTemplate
        '
        Me.uiBtnAddTemplate.ImageIndex = 0
        Me.uiBtnAddTemplate.ImageList = Me.imgButtons
        Me.uiBtnAddTemplate.Location = New System.Drawing.Point(12, 6)
        Me.uiBtnAddTemplate.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnAddTemplate.MaximumSize = New System.Drawing.Size(70, 30)
        Me.uiBtnAddTemplate.MinimumSize = New System.Drawing.Size(70, 30)
        Me.uiBtnAddTemplate.Name = "uiBtnAddTemplate"
        Me.uiBtnAddTemplate.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnAddTemplate.ShowArrowButton = False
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
        Me.grpWord.LookAndFeel.UseWindowsXPTheme = True
        Me.grpWord.MaximumSize = New System.Drawing.Size(427, 192)
        Me.grpWord.MinimumSize = New System.Drawing.Size(427, 192)
        Me.grpWord.Name = "grpWord"
        Me.grpWord.Size = New System.Drawing.Size(427, 192)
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
        UiComboBoxItem6.FormatStyle.Alpha = 0
        UiComboBoxItem6.IsSeparator = False
        UiComboBoxItem6.Text = "Same As template"
        UiComboBoxItem6.Value = "Same As template"
        UiComboBoxItem7.FormatStyle.Alpha = 0
        UiComboBoxItem7.IsSeparator = False
        UiComboBoxItem7.Text = "Convert to PDF"
        UiComboBoxItem7.Value = "Convert to PDF"
        UiComboBoxItem10.FormatStyle.Alpha = 0
        UiComboBoxItem10.IsSeparator = False
        UiComboBoxItem10.Text = "Convert to DOC"
        UiComboBoxItem10.Value = "Convert to DOC"
        UiComboBoxItem11.FormatStyle.Alpha = 0
        UiComboBoxItem11.IsSeparator = False
        UiComboBoxItem11.Text = "Convert to RTF"
        UiComboBoxItem11.Value = "Convert to RTF"
        UiComboBoxItem12.FormatStyle.Alpha = 0
        UiComboBoxItem12.IsSeparator = False
        UiComboBoxItem12.Text = "Convert to Email"
        UiComboBoxItem12.Value = "Convert to Email"
        Me.UiComboBox1.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem6, UiComboBoxItem7, UiComboBoxItem10, UiComboBoxItem11, UiComboBoxItem12})
        Me.UiComboBox1.Location = New System.Drawing.Point(157, 155)
        Me.UiComboBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UiComboBox1.Name = "UiComboBox1"
        Me.UiComboBox1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.UiComboBox1.Size = New System.Drawing.Size(242, 21)
        Me.UiComboBox1.TabIndex = 6
        Me.UiComboBox1.Tag = ""
        Me.UiComboBox1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'UiComboBox2
        '
        Me.UiComboBox2.BackColor = System.Drawing.Color.White
        Me.UiComboBox2.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UiComboBoxItem13.FormatStyle.Alpha = 0
        UiComboBoxItem13.IsSeparator = False
        UiComboBoxItem13.Text = "No Action"
        UiComboBoxItem13.Value = "No Action"
        UiComboBoxItem14.FormatStyle.Alpha = 0
        UiComboBoxItem14.IsSeparator = False
        UiComboBoxItem14.Text = "Open document"
        UiComboBoxItem14.Value = "Open document"
        UiComboBoxItem15.FormatStyle.Alpha = 0
        UiComboBoxItem15.IsSeparator = False
        UiComboBoxItem15.Text = "Email as attachment"
        UiComboBoxItem15.Value = "Email as attachment"
        UiComboBoxItem16.FormatStyle.Alpha = 0
        UiComboBoxItem16.IsSeparator = False
        UiComboBoxItem16.Text = "Email as body"
        UiComboBoxItem16.Value = "Email as body"
        UiComboBoxItem31.FormatStyle.Alpha = 0
        UiComboBoxItem31.IsSeparator = False
        UiComboBoxItem31.Text = "Print Document"
        UiComboBoxItem31.Value = "Print Document"
        UiComboBoxItem32.FormatStyle.Alpha = 0
        UiComboBoxItem32.IsSeparator = False
        UiComboBoxItem32.Text = "Fax Document"
        UiComboBoxItem32.Value = "Fax Document"
        Me.UiComboBox2.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem13, UiComboBoxItem14, UiComboBoxItem15, UiComboBoxItem16, UiComboBoxItem31, UiComboBoxItem32})
        Me.UiComboBox2.Location = New System.Drawing.Point(157, 127)
        Me.UiComboBox2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UiComboBox2.Name = "UiComboBox2"
        Me.UiComboBox2.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.UiComboBox2.Size = New System.Drawing.Size(242, 21)
        Me.UiComboBox2.TabIndex = 7
        Me.UiComboBox2.Tag = ""
        Me.UiComboBox2.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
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
        'frmDialogPrintEntity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(848, 548)
        Me.Controls.Add(Me.grpReports)
        Me.Controls.Add(Me.lstTemplates)
        Me.Controls.Add(Me.grpWord)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnlOptions)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDialogPrintEntity"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Create Document(s)"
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
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.grpWord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWord.ResumeLayout(False)
        Me.grpWord.PerformLayout()
        CType(Me.grpReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReports.ResumeLayout(False)
        Me.grpReports.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
