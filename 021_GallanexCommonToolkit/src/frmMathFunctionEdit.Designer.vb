Partial Public Class frmMathFunctionEdit
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMathFunctionEdit))
        Me.Label4 = New System.Windows.Forms.Label()
        Me.spnOrder = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboContactFieldsLogical = New System.Windows.Forms.ComboBox()
        Me.cboContactFields = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnSaveandClose = New Janus.Windows.EditControls.UIButton()
        Me.odsViewNames = New System.Data.DataSet()
        Me.ViewNames = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.pnlProperties = New System.Windows.Forms.Panel()
        Me.btnAskChat = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.txtName = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.chkRunShutdown = New System.Windows.Forms.CheckBox()
        Me.chkRunStartup = New System.Windows.Forms.CheckBox()
        Me.chkRunonStartup = New System.Windows.Forms.CheckBox()
        Me.chkActive = New System.Windows.Forms.CheckBox()
        Me.chkActiveFormClose = New System.Windows.Forms.CheckBox()
        Me.chkActiveFieldChanged = New System.Windows.Forms.CheckBox()
        Me.chkActiveFormOpen = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboMathEntityLanguage = New System.Windows.Forms.ComboBox()
        Me.TreeView2 = New System.Windows.Forms.TreeView()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.imgTreeView16 = New System.Windows.Forms.ImageList(Me.components)
        Me.imgTreeView = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.RichEditScript = New DevExpress.XtraRichEdit.RichEditControl()
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.StyleControlGrey = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.bbPreview = New DevExpress.XtraBars.BarButtonItem()
        Me.bbRunTest = New DevExpress.XtraBars.BarButtonItem()
        Me.bbBuild = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSaveAndClose = New DevExpress.XtraBars.BarButtonItem()
        Me.bbsave2 = New DevExpress.XtraBars.BarButtonItem()
        Me.bbadd2 = New DevExpress.XtraBars.BarButtonItem()
        Me.bbColorMathFields = New DevExpress.XtraBars.BarButtonItem()
        Me.bbBuildSQL = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup7 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup8 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup9 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup10 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbSave = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.bbClose = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonOptions = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.BarButtonEditTemplate = New DevExpress.XtraBars.BarButtonItem()
        Me.bbRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.bbShowCodes = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.RibbonPageCategory1 = New DevExpress.XtraBars.Ribbon.RibbonPageCategory()
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.bbAttachPDFs = New DevExpress.XtraBars.BarButtonItem()
        Me.bbEmailAsBody = New DevExpress.XtraBars.BarButtonItem()
        Me.bbEmailAsAttachment = New DevExpress.XtraBars.BarButtonItem()
        Me.bbSendViaDocuSign = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarListItem1 = New DevExpress.XtraBars.BarListItem()
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.BarEditItem3 = New DevExpress.XtraBars.BarEditItem()
        Me.bbAttachDOC = New DevExpress.XtraBars.BarButtonItem()
        Me.bbAttachPDF = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.bbsubAttachAsPDF = New DevExpress.XtraBars.BarButtonItem()
        Me.bbsubAttachAsDOC = New DevExpress.XtraBars.BarStaticItem()
        Me.BarEditItem4 = New DevExpress.XtraBars.BarEditItem()
        Me.bbsubAttachAsRTF = New DevExpress.XtraBars.BarButtonItem()
        Me.bbsubAttachAsTEMPLATE = New DevExpress.XtraBars.BarButtonItem()
        Me.bbsubEmailAsPDFAttachment = New DevExpress.XtraBars.BarButtonItem()
        Me.bbsubEmailAsDOCAttachment = New DevExpress.XtraBars.BarButtonItem()
        Me.bbsubEmailAsBody = New DevExpress.XtraBars.BarButtonItem()
        Me.bbsubEmailBodyText = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.bbShowCodesss = New DevExpress.XtraBars.BarCheckItem()
        Me.bbCurrentRecord = New DevExpress.XtraBars.BarCheckItem()
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarToggleSwitchItem1 = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.BarToggleSwitchItem2 = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.bbCurrentRecordOnly = New DevExpress.XtraBars.BarToggleSwitchItem()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.btnAddScript = New DevExpress.XtraEditors.SimpleButton()
        Me.lblImage = New System.Windows.Forms.Label()
        Me.lblButtonPreview = New System.Windows.Forms.Label()
        Me.btnImageRemove = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnDesign = New DevExpress.XtraEditors.DropDownButton()
        Me.btnImage = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.txtButtonText = New Gallanex.Common.Classes.CustomControls.TextBoxRounded()
        Me.lbltext = New System.Windows.Forms.Label()
        Me.pnlButton = New System.Windows.Forms.Panel()
        Me.StyleControlWhite = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lstFieldsSet = New DevExpress.XtraEditors.ListBoxControl()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lstFieldsGet = New DevExpress.XtraEditors.ListBoxControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.RichEditFunctions = New DevExpress.XtraRichEdit.RichEditControl()
        CType(Me.spnOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.odsViewNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ViewNames, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProperties.SuspendLayout()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StyleControlGrey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButton.SuspendLayout()
        CType(Me.StyleControlWhite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.lstFieldsSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.lstFieldsGet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(883, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 16)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "If field 'true' do not run:"
        '
        'spnOrder
        '
        Me.spnOrder.Location = New System.Drawing.Point(518, 11)
        Me.spnOrder.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.spnOrder.Name = "spnOrder"
        Me.spnOrder.Size = New System.Drawing.Size(43, 20)
        Me.spnOrder.TabIndex = 18
        Me.spnOrder.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(428, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 16)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Order applied:"
        '
        'cboContactFieldsLogical
        '
        Me.cboContactFieldsLogical.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContactFieldsLogical.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboContactFieldsLogical.FormattingEnabled = True
        Me.cboContactFieldsLogical.Location = New System.Drawing.Point(1033, 44)
        Me.cboContactFieldsLogical.Name = "cboContactFieldsLogical"
        Me.cboContactFieldsLogical.Size = New System.Drawing.Size(127, 24)
        Me.cboContactFieldsLogical.TabIndex = 2
        '
        'cboContactFields
        '
        Me.cboContactFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboContactFields.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboContactFields.FormattingEnabled = True
        Me.cboContactFields.Location = New System.Drawing.Point(1033, 16)
        Me.cboContactFields.Name = "cboContactFields"
        Me.cboContactFields.Size = New System.Drawing.Size(127, 24)
        Me.cboContactFields.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(949, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Result Field:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(45, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Name"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UiBtnCancel
        '
        Me.UiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UiBtnCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnCancel.Location = New System.Drawing.Point(697, 9)
        Me.UiBtnCancel.Name = "UiBtnCancel"
        Me.UiBtnCancel.Size = New System.Drawing.Size(112, 31)
        Me.UiBtnCancel.TabIndex = 13
        Me.UiBtnCancel.Text = "&Cancel"
        '
        'uiBtnSaveandClose
        '
        Me.uiBtnSaveandClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSaveandClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnSaveandClose.Location = New System.Drawing.Point(461, 9)
        Me.uiBtnSaveandClose.Name = "uiBtnSaveandClose"
        Me.uiBtnSaveandClose.Size = New System.Drawing.Size(112, 31)
        Me.uiBtnSaveandClose.TabIndex = 12
        Me.uiBtnSaveandClose.Text = "&Save and Close"
        '
        'odsViewNames
        '
        Me.odsViewNames.DataSetName = "odsViewNames"
        Me.odsViewNames.Tables.AddRange(New System.Data.DataTable() {Me.ViewNames})
        '
        'ViewNames
        '
        Me.ViewNames.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5})
        Me.ViewNames.TableName = "ViewNames"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Visible"
        Me.DataColumn1.DataType = GetType(Boolean)
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "icon"
        Me.DataColumn2.DataType = GetType(Object)
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "ViewName"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "ViewKey"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "ImageKey"
        '
        'pnlProperties
        '
        Me.pnlProperties.BackColor = System.Drawing.Color.Transparent
        Me.pnlProperties.Controls.Add(Me.btnAskChat)
        Me.pnlProperties.Controls.Add(Me.txtName)
        Me.pnlProperties.Controls.Add(Me.chkRunShutdown)
        Me.pnlProperties.Controls.Add(Me.chkRunStartup)
        Me.pnlProperties.Controls.Add(Me.Label3)
        Me.pnlProperties.Controls.Add(Me.Label1)
        Me.pnlProperties.Controls.Add(Me.chkRunonStartup)
        Me.pnlProperties.Controls.Add(Me.cboContactFields)
        Me.pnlProperties.Controls.Add(Me.chkActive)
        Me.pnlProperties.Controls.Add(Me.cboContactFieldsLogical)
        Me.pnlProperties.Controls.Add(Me.Label4)
        Me.pnlProperties.Controls.Add(Me.chkActiveFormClose)
        Me.pnlProperties.Controls.Add(Me.chkActiveFieldChanged)
        Me.pnlProperties.Controls.Add(Me.spnOrder)
        Me.pnlProperties.Controls.Add(Me.chkActiveFormOpen)
        Me.pnlProperties.Controls.Add(Me.Label6)
        Me.pnlProperties.Controls.Add(Me.Label5)
        Me.pnlProperties.Location = New System.Drawing.Point(12, 79)
        Me.pnlProperties.Name = "pnlProperties"
        Me.pnlProperties.Size = New System.Drawing.Size(1205, 79)
        Me.pnlProperties.TabIndex = 69
        '
        'btnAskChat
        '
        Me.btnAskChat.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAskChat.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAskChat.Location = New System.Drawing.Point(681, 6)
        Me.btnAskChat.Name = "btnAskChat"
        Me.btnAskChat.Size = New System.Drawing.Size(191, 26)
        Me.btnAskChat.TabIndex = 262
        Me.btnAskChat.Text = "Ask Chat"
        Me.btnAskChat.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.AlignLabel = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtName.AlignText = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.BackGroundColor = System.Drawing.Color.White
        Me.txtName.BorderColor = System.Drawing.Color.DarkGray
        Me.txtName.BorderSize = 1
        Me.txtName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtName.CornerDiameter = 4
        Me.txtName.DataType = Common.Classes.CustomControls.DataTypes.TextString
        Me.txtName.DateValue = New Date(CType(0, Long))
        Me.txtName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.FontColor = System.Drawing.Color.Black
        Me.txtName.Fonts = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.hasPickList = False
        Me.txtName.ImpactBorderStyle = Common.Classes.CustomControls.ImpactBorderStyle.AllBorders
        Me.txtName.isReadOnly = False
        Me.txtName.LabelText = Nothing
        Me.txtName.LabelWidth = 90
        Me.txtName.LayoutFieldText = ""
        Me.txtName.LayoutLabelText = ""
        Me.txtName.Location = New System.Drawing.Point(94, 8)
        Me.txtName.MultiLine = False
        Me.txtName.Name = "txtName"
        Me.txtName.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtName.ShowLabel = False
        Me.txtName.Size = New System.Drawing.Size(328, 22)
        Me.txtName.SoftenUnFocus = True
        Me.txtName.TabIndex = 242
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.UseSystemPasswordChar = False
        Me.txtName.Value = "Untitled"
        '
        'chkRunShutdown
        '
        Me.chkRunShutdown.AutoSize = True
        Me.chkRunShutdown.BackColor = System.Drawing.Color.Transparent
        Me.chkRunShutdown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRunShutdown.Location = New System.Drawing.Point(521, 57)
        Me.chkRunShutdown.Name = "chkRunShutdown"
        Me.chkRunShutdown.Size = New System.Drawing.Size(89, 20)
        Me.chkRunShutdown.TabIndex = 29
        Me.chkRunShutdown.Text = "Act Closing"
        Me.chkRunShutdown.UseVisualStyleBackColor = False
        '
        'chkRunStartup
        '
        Me.chkRunStartup.AutoSize = True
        Me.chkRunStartup.BackColor = System.Drawing.Color.Transparent
        Me.chkRunStartup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRunStartup.Location = New System.Drawing.Point(425, 57)
        Me.chkRunStartup.Name = "chkRunStartup"
        Me.chkRunStartup.Size = New System.Drawing.Size(90, 20)
        Me.chkRunStartup.TabIndex = 28
        Me.chkRunStartup.Text = "Act Startup"
        Me.chkRunStartup.UseVisualStyleBackColor = False
        '
        'chkRunonStartup
        '
        Me.chkRunonStartup.AutoSize = True
        Me.chkRunonStartup.BackColor = System.Drawing.Color.Transparent
        Me.chkRunonStartup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRunonStartup.Location = New System.Drawing.Point(219, 35)
        Me.chkRunonStartup.Name = "chkRunonStartup"
        Me.chkRunonStartup.Size = New System.Drawing.Size(120, 20)
        Me.chkRunonStartup.TabIndex = 25
        Me.chkRunonStartup.Text = "Run on schedule"
        Me.chkRunonStartup.UseVisualStyleBackColor = False
        '
        'chkActive
        '
        Me.chkActive.AutoSize = True
        Me.chkActive.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkActive.Location = New System.Drawing.Point(94, 35)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(60, 20)
        Me.chkActive.TabIndex = 19
        Me.chkActive.Text = "Active"
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'chkActiveFormClose
        '
        Me.chkActiveFormClose.AutoSize = True
        Me.chkActiveFormClose.BackColor = System.Drawing.Color.Transparent
        Me.chkActiveFormClose.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkActiveFormClose.Location = New System.Drawing.Point(322, 57)
        Me.chkActiveFormClose.Name = "chkActiveFormClose"
        Me.chkActiveFormClose.Size = New System.Drawing.Size(89, 20)
        Me.chkActiveFormClose.TabIndex = 24
        Me.chkActiveFormClose.Text = "Form close"
        Me.chkActiveFormClose.UseVisualStyleBackColor = False
        '
        'chkActiveFieldChanged
        '
        Me.chkActiveFieldChanged.AutoSize = True
        Me.chkActiveFieldChanged.BackColor = System.Drawing.Color.Transparent
        Me.chkActiveFieldChanged.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkActiveFieldChanged.Location = New System.Drawing.Point(94, 56)
        Me.chkActiveFieldChanged.Name = "chkActiveFieldChanged"
        Me.chkActiveFieldChanged.Size = New System.Drawing.Size(110, 20)
        Me.chkActiveFieldChanged.TabIndex = 20
        Me.chkActiveFieldChanged.Text = "Value changed"
        Me.chkActiveFieldChanged.UseVisualStyleBackColor = False
        '
        'chkActiveFormOpen
        '
        Me.chkActiveFormOpen.AutoSize = True
        Me.chkActiveFormOpen.BackColor = System.Drawing.Color.Transparent
        Me.chkActiveFormOpen.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkActiveFormOpen.Location = New System.Drawing.Point(219, 57)
        Me.chkActiveFormOpen.Name = "chkActiveFormOpen"
        Me.chkActiveFormOpen.Size = New System.Drawing.Size(88, 20)
        Me.chkActiveFormOpen.TabIndex = 23
        Me.chkActiveFormOpen.Text = "Form open"
        Me.chkActiveFormOpen.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(21, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Run when"
        '
        'cboMathEntityLanguage
        '
        Me.cboMathEntityLanguage.Enabled = False
        Me.cboMathEntityLanguage.FormattingEnabled = True
        Me.cboMathEntityLanguage.Location = New System.Drawing.Point(1064, 600)
        Me.cboMathEntityLanguage.Name = "cboMathEntityLanguage"
        Me.cboMathEntityLanguage.Size = New System.Drawing.Size(56, 21)
        Me.cboMathEntityLanguage.TabIndex = 26
        Me.cboMathEntityLanguage.Visible = False
        '
        'TreeView2
        '
        Me.TreeView2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeView2.FullRowSelect = True
        Me.TreeView2.HideSelection = False
        Me.TreeView2.Location = New System.Drawing.Point(299, 525)
        Me.TreeView2.Name = "TreeView2"
        Me.TreeView2.ShowLines = False
        Me.TreeView2.Size = New System.Drawing.Size(737, 146)
        Me.TreeView2.TabIndex = 67
        '
        'TreeView1
        '
        Me.TreeView1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TreeView1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.HideSelection = False
        Me.TreeView1.ImageIndex = 2
        Me.TreeView1.ImageList = Me.imgTreeView16
        Me.TreeView1.Location = New System.Drawing.Point(12, 525)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 3
        Me.TreeView1.ShowLines = False
        Me.TreeView1.ShowPlusMinus = False
        Me.TreeView1.ShowRootLines = False
        Me.TreeView1.Size = New System.Drawing.Size(271, 146)
        Me.TreeView1.StateImageList = Me.imgTreeView
        Me.TreeView1.TabIndex = 66
        '
        'imgTreeView16
        '
        Me.imgTreeView16.ImageStream = CType(resources.GetObject("imgTreeView16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTreeView16.TransparentColor = System.Drawing.Color.Transparent
        Me.imgTreeView16.Images.SetKeyName(0, "3d_glasses.png")
        Me.imgTreeView16.Images.SetKeyName(1, "textfield_rename.png")
        Me.imgTreeView16.Images.SetKeyName(2, "textfield_add.png")
        Me.imgTreeView16.Images.SetKeyName(3, "menu.png")
        Me.imgTreeView16.Images.SetKeyName(4, "investment_menu_quality.png")
        Me.imgTreeView16.Images.SetKeyName(5, "calendar_view_month.png")
        Me.imgTreeView16.Images.SetKeyName(6, "node-tree.png")
        Me.imgTreeView16.Images.SetKeyName(7, "edit_mathematics.png")
        Me.imgTreeView16.Images.SetKeyName(8, "text_lowercase.png")
        Me.imgTreeView16.Images.SetKeyName(9, "Design_buttonRun_White.png")
        '
        'imgTreeView
        '
        Me.imgTreeView.ImageStream = CType(resources.GetObject("imgTreeView.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTreeView.TransparentColor = System.Drawing.Color.Transparent
        Me.imgTreeView.Images.SetKeyName(0, "Allow_Edit.png")
        Me.imgTreeView.Images.SetKeyName(1, "Values2.png")
        Me.imgTreeView.Images.SetKeyName(2, "Fields.png")
        Me.imgTreeView.Images.SetKeyName(3, "Menu.png")
        Me.imgTreeView.Images.SetKeyName(4, "Operators.png")
        Me.imgTreeView.Images.SetKeyName(5, "Date.png")
        Me.imgTreeView.Images.SetKeyName(6, "Logical.png")
        Me.imgTreeView.Images.SetKeyName(7, "Math.png")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Allow_Edit.png")
        Me.ImageList1.Images.SetKeyName(1, "addScript.png")
        '
        'RichEditScript
        '
        Me.RichEditScript.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Simple
        Me.RichEditScript.Appearance.Text.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.RichEditScript.Appearance.Text.Options.UseFont = True
        Me.RichEditScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichEditScript.LayoutUnit = DevExpress.XtraRichEdit.DocumentLayoutUnit.Pixel
        Me.RichEditScript.Location = New System.Drawing.Point(3, 3)
        Me.RichEditScript.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.RichEditScript.LookAndFeel.UseDefaultLookAndFeel = False
        Me.RichEditScript.LookAndFeel.UseWindowsXPTheme = True
        Me.RichEditScript.MenuManager = Me.RibbonControl
        Me.RichEditScript.Name = "RichEditScript"
        Me.RichEditScript.Options.AutoCorrect.DetectUrls = False
        Me.RichEditScript.Options.AutoCorrect.ReplaceTextAsYouType = False
        Me.RichEditScript.Options.DocumentCapabilities.Bookmarks = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditScript.Options.DocumentCapabilities.CharacterStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditScript.Options.DocumentCapabilities.HeadersFooters = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditScript.Options.DocumentCapabilities.Hyperlinks = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditScript.Options.DocumentCapabilities.InlinePictures = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditScript.Options.DocumentCapabilities.Numbering.Bulleted = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditScript.Options.DocumentCapabilities.Numbering.MultiLevel = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditScript.Options.DocumentCapabilities.ParagraphFormatting = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditScript.Options.DocumentCapabilities.Paragraphs = DevExpress.XtraRichEdit.DocumentCapability.Enabled
        Me.RichEditScript.Options.DocumentCapabilities.ParagraphStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditScript.Options.DocumentCapabilities.Sections = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditScript.Options.DocumentCapabilities.Tables = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditScript.Options.DocumentCapabilities.TableStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditScript.Options.DocumentSaveOptions.CurrentFormat = DevExpress.XtraRichEdit.DocumentFormat.PlainText
        Me.RichEditScript.Options.DocumentSaveOptions.DefaultFormat = DevExpress.XtraRichEdit.DocumentFormat.PlainText
        Me.RichEditScript.Options.HorizontalRuler.Visibility = DevExpress.XtraRichEdit.RichEditRulerVisibility.Hidden
        Me.RichEditScript.Size = New System.Drawing.Size(941, 323)
        Me.RichEditScript.TabIndex = 11
        Me.RichEditScript.Views.DraftView.AllowDisplayLineNumbers = True
        Me.RichEditScript.Views.DraftView.Padding = New DevExpress.Portable.PortablePadding(60, 4, 0, 0)
        Me.RichEditScript.Views.PrintLayoutView.AdjustColorsToSkins = True
        Me.RichEditScript.Views.SimpleView.AllowDisplayLineNumbers = True
        Me.RichEditScript.Views.SimpleView.Padding = New DevExpress.Portable.PortablePadding(20, 4, 4, 0)
        '
        'RibbonControl
        '
        Me.RibbonControl.AllowMdiChildButtons = False
        Me.RibbonControl.AllowMinimizeRibbon = False
        Me.RibbonControl.BackColor = System.Drawing.Color.White
        Me.RibbonControl.Controller = Me.StyleControlGrey
        Me.RibbonControl.DrawGroupCaptions = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem, Me.bbPreview, Me.bbRunTest, Me.bbBuild, Me.bbSaveAndClose, Me.bbsave2, Me.bbadd2, Me.bbColorMathFields, Me.bbBuildSQL})
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 12
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowMoreCommandsButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControl.ShowQatLocationSelector = False
        Me.RibbonControl.ShowToolbarCustomizeItem = False
        Me.RibbonControl.Size = New System.Drawing.Size(1179, 105)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        '
        'StyleControlGrey
        '
        Me.StyleControlGrey.LookAndFeel.SkinName = "Office 2019 Colorful"
        Me.StyleControlGrey.LookAndFeel.UseDefaultLookAndFeel = False
        Me.StyleControlGrey.PropertiesBar.AllowLinkLighting = False
        '
        'bbPreview
        '
        Me.bbPreview.Caption = "Show Preview"
        Me.bbPreview.Id = 2
        Me.bbPreview.ImageOptions.Image = CType(resources.GetObject("bbPreview.ImageOptions.Image"), System.Drawing.Image)
        Me.bbPreview.ImageOptions.LargeImage = CType(resources.GetObject("bbPreview.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbPreview.LargeWidth = 48
        Me.bbPreview.Name = "bbPreview"
        '
        'bbRunTest
        '
        Me.bbRunTest.Caption = "Run Test"
        Me.bbRunTest.Id = 3
        Me.bbRunTest.ImageOptions.Image = CType(resources.GetObject("bbRunTest.ImageOptions.Image"), System.Drawing.Image)
        Me.bbRunTest.ImageOptions.LargeImage = CType(resources.GetObject("bbRunTest.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbRunTest.Name = "bbRunTest"
        '
        'bbBuild
        '
        Me.bbBuild.Caption = "Script Wizard"
        Me.bbBuild.Id = 5
        Me.bbBuild.ImageOptions.Image = CType(resources.GetObject("bbBuild.ImageOptions.Image"), System.Drawing.Image)
        Me.bbBuild.ImageOptions.LargeImage = CType(resources.GetObject("bbBuild.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbBuild.Name = "bbBuild"
        '
        'bbSaveAndClose
        '
        Me.bbSaveAndClose.Caption = "Save and Close"
        Me.bbSaveAndClose.Id = 6
        Me.bbSaveAndClose.ImageOptions.Image = CType(resources.GetObject("bbSaveAndClose.ImageOptions.Image"), System.Drawing.Image)
        Me.bbSaveAndClose.ImageOptions.LargeImage = CType(resources.GetObject("bbSaveAndClose.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbSaveAndClose.Name = "bbSaveAndClose"
        '
        'bbsave2
        '
        Me.bbsave2.Caption = "Save"
        Me.bbsave2.Id = 7
        Me.bbsave2.ImageOptions.Image = CType(resources.GetObject("bbsave2.ImageOptions.Image"), System.Drawing.Image)
        Me.bbsave2.ImageOptions.LargeImage = CType(resources.GetObject("bbsave2.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbsave2.Name = "bbsave2"
        '
        'bbadd2
        '
        Me.bbadd2.Caption = "Add to Script"
        Me.bbadd2.Id = 8
        Me.bbadd2.ImageOptions.Image = CType(resources.GetObject("bbadd2.ImageOptions.Image"), System.Drawing.Image)
        Me.bbadd2.ImageOptions.LargeImage = CType(resources.GetObject("bbadd2.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbadd2.Name = "bbadd2"
        '
        'bbColorMathFields
        '
        Me.bbColorMathFields.Caption = "Formula Color"
        Me.bbColorMathFields.Id = 10
        Me.bbColorMathFields.ImageOptions.Image = CType(resources.GetObject("bbColorMathFields.ImageOptions.Image"), System.Drawing.Image)
        Me.bbColorMathFields.ImageOptions.LargeImage = CType(resources.GetObject("bbColorMathFields.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbColorMathFields.Name = "bbColorMathFields"
        '
        'bbBuildSQL
        '
        Me.bbBuildSQL.Caption = "External SQL Data"
        Me.bbBuildSQL.Id = 11
        Me.bbBuildSQL.ImageOptions.Image = CType(resources.GetObject("bbBuildSQL.ImageOptions.Image"), System.Drawing.Image)
        Me.bbBuildSQL.ImageOptions.LargeImage = CType(resources.GetObject("bbBuildSQL.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbBuildSQL.Name = "bbBuildSQL"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup7, Me.RibbonPageGroup8, Me.RibbonPageGroup9, Me.RibbonPageGroup10})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "RibbonPage1"
        '
        'RibbonPageGroup7
        '
        Me.RibbonPageGroup7.ImageOptions.Image = CType(resources.GetObject("RibbonPageGroup7.ImageOptions.Image"), System.Drawing.Image)
        Me.RibbonPageGroup7.ItemLinks.Add(Me.bbsave2)
        Me.RibbonPageGroup7.Name = "RibbonPageGroup7"
        Me.RibbonPageGroup7.Text = "Save"
        '
        'RibbonPageGroup8
        '
        Me.RibbonPageGroup8.ItemLinks.Add(Me.bbBuildSQL)
        Me.RibbonPageGroup8.ItemLinks.Add(Me.bbColorMathFields)
        Me.RibbonPageGroup8.ItemLinks.Add(Me.bbPreview)
        Me.RibbonPageGroup8.ItemLinks.Add(Me.bbRunTest)
        Me.RibbonPageGroup8.Name = "RibbonPageGroup8"
        Me.RibbonPageGroup8.Text = "Options"
        '
        'RibbonPageGroup9
        '
        Me.RibbonPageGroup9.ItemLinks.Add(Me.bbBuild)
        Me.RibbonPageGroup9.ItemLinks.Add(Me.bbadd2)
        Me.RibbonPageGroup9.Name = "RibbonPageGroup9"
        Me.RibbonPageGroup9.Text = "ddddd"
        '
        'RibbonPageGroup10
        '
        Me.RibbonPageGroup10.Alignment = DevExpress.XtraBars.Ribbon.RibbonPageGroupAlignment.Far
        Me.RibbonPageGroup10.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup10.ItemLinks.Add(Me.bbSaveAndClose)
        Me.RibbonPageGroup10.Name = "RibbonPageGroup10"
        Me.RibbonPageGroup10.Text = "Save Close"
        '
        'bbSave
        '
        Me.bbSave.Caption = "Save"
        Me.bbSave.Id = 1
        Me.bbSave.ImageOptions.Image = CType(resources.GetObject("bbSave.ImageOptions.Image"), System.Drawing.Image)
        Me.bbSave.ImageOptions.LargeImage = CType(resources.GetObject("bbSave.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbSave.Name = "bbSave"
        '
        'bbAdd
        '
        Me.bbAdd.Caption = "Add Selected Code"
        Me.bbAdd.Id = 4
        Me.bbAdd.ImageOptions.Image = CType(resources.GetObject("bbAdd.ImageOptions.Image"), System.Drawing.Image)
        Me.bbAdd.ImageOptions.LargeImage = CType(resources.GetObject("bbAdd.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbAdd.Name = "bbAdd"
        '
        'bbClose
        '
        Me.bbClose.Caption = "Close"
        Me.bbClose.Id = 29
        Me.bbClose.LargeWidth = 60
        Me.bbClose.Name = "bbClose"
        '
        'BarButtonOptions
        '
        Me.BarButtonOptions.Caption = "Options"
        Me.BarButtonOptions.Id = 30
        Me.BarButtonOptions.LargeWidth = 60
        Me.BarButtonOptions.Name = "BarButtonOptions"
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Edit = Nothing
        Me.BarEditItem1.Id = 34
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'BarButtonEditTemplate
        '
        Me.BarButtonEditTemplate.Caption = "Edit"
        Me.BarButtonEditTemplate.Id = 49
        Me.BarButtonEditTemplate.LargeWidth = 60
        Me.BarButtonEditTemplate.Name = "BarButtonEditTemplate"
        '
        'bbRefresh
        '
        Me.bbRefresh.Caption = "Refresh"
        Me.bbRefresh.Id = 50
        Me.bbRefresh.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.bbRefresh.Name = "bbRefresh"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Schedule"
        Me.BarButtonItem1.Id = 51
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'bbShowCodes
        '
        Me.bbShowCodes.Caption = "Show <Field Codes>"
        Me.bbShowCodes.Id = 60
        Me.bbShowCodes.Name = "bbShowCodes"
        '
        'RibbonPageCategory1
        '
        Me.RibbonPageCategory1.Name = "RibbonPageCategory1"
        Me.RibbonPageCategory1.Text = "RibbonPageCategory1"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSave.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnSave.Location = New System.Drawing.Point(579, 9)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(112, 31)
        Me.uiBtnSave.TabIndex = 14
        Me.uiBtnSave.Text = "Save"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonOptions)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonEditTemplate)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Options"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Actions"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup2.ItemLinks.Add(Me.bbShowCodes)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Options"
        '
        'bbAttachPDFs
        '
        Me.bbAttachPDFs.Caption = "Attach as PDF"
        Me.bbAttachPDFs.Id = 25
        Me.bbAttachPDFs.ImageOptions.Image = CType(resources.GetObject("bbAttachPDFs.ImageOptions.Image"), System.Drawing.Image)
        Me.bbAttachPDFs.ImageOptions.LargeImage = CType(resources.GetObject("bbAttachPDFs.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbAttachPDFs.Name = "bbAttachPDFs"
        '
        'bbEmailAsBody
        '
        Me.bbEmailAsBody.Caption = "Email"
        Me.bbEmailAsBody.Id = 26
        Me.bbEmailAsBody.ImageOptions.Image = CType(resources.GetObject("bbEmailAsBody.ImageOptions.Image"), System.Drawing.Image)
        Me.bbEmailAsBody.ImageOptions.LargeImage = CType(resources.GetObject("bbEmailAsBody.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbEmailAsBody.LargeWidth = 60
        Me.bbEmailAsBody.Name = "bbEmailAsBody"
        Me.bbEmailAsBody.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbEmailAsAttachment
        '
        Me.bbEmailAsAttachment.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.bbEmailAsAttachment.Caption = "e-mail"
        Me.bbEmailAsAttachment.CausesValidation = True
        Me.bbEmailAsAttachment.Id = 27
        Me.bbEmailAsAttachment.ImageOptions.Image = CType(resources.GetObject("bbEmailAsAttachment.ImageOptions.Image"), System.Drawing.Image)
        Me.bbEmailAsAttachment.ImageOptions.LargeImage = CType(resources.GetObject("bbEmailAsAttachment.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbEmailAsAttachment.LargeWidth = 60
        Me.bbEmailAsAttachment.Name = "bbEmailAsAttachment"
        '
        'bbSendViaDocuSign
        '
        Me.bbSendViaDocuSign.Caption = "e-Sign"
        Me.bbSendViaDocuSign.Id = 28
        Me.bbSendViaDocuSign.ImageOptions.Image = CType(resources.GetObject("bbSendViaDocuSign.ImageOptions.Image"), System.Drawing.Image)
        Me.bbSendViaDocuSign.ImageOptions.LargeImage = CType(resources.GetObject("bbSendViaDocuSign.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbSendViaDocuSign.LargeWidth = 60
        Me.bbSendViaDocuSign.Name = "bbSendViaDocuSign"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Close"
        Me.BarButtonItem2.Id = 29
        Me.BarButtonItem2.ImageOptions.Image = CType(resources.GetObject("BarButtonItem2.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem2.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem2.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem2.LargeWidth = 60
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "Options"
        Me.BarButtonItem3.Id = 30
        Me.BarButtonItem3.ImageOptions.Image = CType(resources.GetObject("BarButtonItem3.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem3.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem3.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem3.LargeWidth = 60
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarListItem1
        '
        Me.BarListItem1.Caption = "BarListItem1"
        Me.BarListItem1.Id = 31
        Me.BarListItem1.Name = "BarListItem1"
        Me.BarListItem1.Strings.AddRange(New Object() {"1111", "2222", "3333", "444"})
        '
        'BarCheckItem1
        '
        Me.BarCheckItem1.Caption = "BarCheckItem1"
        Me.BarCheckItem1.Id = 33
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Edit = Nothing
        Me.BarEditItem2.Id = 34
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'BarEditItem3
        '
        Me.BarEditItem3.Caption = "BarEditItem2"
        Me.BarEditItem3.Edit = Nothing
        Me.BarEditItem3.Id = 35
        Me.BarEditItem3.Name = "BarEditItem3"
        '
        'bbAttachDOC
        '
        Me.bbAttachDOC.Caption = "Attach as DOC"
        Me.bbAttachDOC.Id = 36
        Me.bbAttachDOC.Name = "bbAttachDOC"
        '
        'bbAttachPDF
        '
        Me.bbAttachPDF.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.bbAttachPDF.Caption = "Attach"
        Me.bbAttachPDF.CausesValidation = True
        Me.bbAttachPDF.Id = 38
        Me.bbAttachPDF.ImageOptions.Image = CType(resources.GetObject("bbAttachPDF.ImageOptions.Image"), System.Drawing.Image)
        Me.bbAttachPDF.ImageOptions.LargeImage = CType(resources.GetObject("bbAttachPDF.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbAttachPDF.LargeWidth = 60
        Me.bbAttachPDF.Name = "bbAttachPDF"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "BarSubItem1"
        Me.BarSubItem1.Id = 39
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'bbsubAttachAsPDF
        '
        Me.bbsubAttachAsPDF.Caption = "Attach as PDF"
        Me.bbsubAttachAsPDF.Id = 40
        Me.bbsubAttachAsPDF.Name = "bbsubAttachAsPDF"
        '
        'bbsubAttachAsDOC
        '
        Me.bbsubAttachAsDOC.Caption = "Attach as DOC"
        Me.bbsubAttachAsDOC.Id = 41
        Me.bbsubAttachAsDOC.Name = "bbsubAttachAsDOC"
        '
        'BarEditItem4
        '
        Me.BarEditItem4.Caption = "BarEditItem3"
        Me.BarEditItem4.Edit = Nothing
        Me.BarEditItem4.Id = 42
        Me.BarEditItem4.Name = "BarEditItem4"
        '
        'bbsubAttachAsRTF
        '
        Me.bbsubAttachAsRTF.Caption = "Attach as RTF"
        Me.bbsubAttachAsRTF.Id = 43
        Me.bbsubAttachAsRTF.Name = "bbsubAttachAsRTF"
        '
        'bbsubAttachAsTEMPLATE
        '
        Me.bbsubAttachAsTEMPLATE.Caption = "Same as Template"
        Me.bbsubAttachAsTEMPLATE.Id = 44
        Me.bbsubAttachAsTEMPLATE.Name = "bbsubAttachAsTEMPLATE"
        Me.bbsubAttachAsTEMPLATE.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbsubEmailAsPDFAttachment
        '
        Me.bbsubEmailAsPDFAttachment.Caption = "Attach to email as PDF"
        Me.bbsubEmailAsPDFAttachment.Id = 45
        Me.bbsubEmailAsPDFAttachment.Name = "bbsubEmailAsPDFAttachment"
        '
        'bbsubEmailAsDOCAttachment
        '
        Me.bbsubEmailAsDOCAttachment.Caption = "Attach to email as DOC"
        Me.bbsubEmailAsDOCAttachment.Id = 46
        Me.bbsubEmailAsDOCAttachment.Name = "bbsubEmailAsDOCAttachment"
        '
        'bbsubEmailAsBody
        '
        Me.bbsubEmailAsBody.Caption = "Email as Body"
        Me.bbsubEmailAsBody.Id = 47
        Me.bbsubEmailAsBody.Name = "bbsubEmailAsBody"
        '
        'bbsubEmailBodyText
        '
        Me.bbsubEmailBodyText.Caption = "Design email body when attaching..."
        Me.bbsubEmailBodyText.Id = 48
        Me.bbsubEmailBodyText.Name = "bbsubEmailBodyText"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "Edit"
        Me.BarButtonItem4.Id = 49
        Me.BarButtonItem4.ImageOptions.Image = CType(resources.GetObject("BarButtonItem4.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem4.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem4.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem4.LargeWidth = 60
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "Refresh"
        Me.BarButtonItem5.Id = 50
        Me.BarButtonItem5.ImageOptions.Image = CType(resources.GetObject("BarButtonItem5.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem5.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem5.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem5.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.BarButtonItem5.Name = "BarButtonItem5"
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "Schedule"
        Me.BarButtonItem6.Id = 51
        Me.BarButtonItem6.ImageOptions.Image = CType(resources.GetObject("BarButtonItem6.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem6.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem6.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'bbShowCodesss
        '
        Me.bbShowCodesss.Caption = "Show <Codes>"
        Me.bbShowCodesss.Id = 52
        Me.bbShowCodesss.Name = "bbShowCodesss"
        '
        'bbCurrentRecord
        '
        Me.bbCurrentRecord.Caption = "Current Record Only"
        Me.bbCurrentRecord.Id = 53
        Me.bbCurrentRecord.Name = "bbCurrentRecord"
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.ActAsDropDown = True
        Me.BarButtonItem7.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem7.Caption = "BarButtonItem2"
        Me.BarButtonItem7.Id = 54
        Me.BarButtonItem7.Name = "BarButtonItem7"
        '
        'BarToggleSwitchItem1
        '
        Me.BarToggleSwitchItem1.Caption = "BarToggleSwitchItem1"
        Me.BarToggleSwitchItem1.Id = 56
        Me.BarToggleSwitchItem1.Name = "BarToggleSwitchItem1"
        '
        'BarToggleSwitchItem2
        '
        Me.BarToggleSwitchItem2.Caption = "Show <Field Codes>"
        Me.BarToggleSwitchItem2.Id = 60
        Me.BarToggleSwitchItem2.Name = "BarToggleSwitchItem2"
        '
        'bbCurrentRecordOnly
        '
        Me.bbCurrentRecordOnly.Caption = "Current Record Only"
        Me.bbCurrentRecordOnly.Enabled = False
        Me.bbCurrentRecordOnly.Id = 61
        Me.bbCurrentRecordOnly.Name = "bbCurrentRecordOnly"
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarButtonItem3)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarButtonItem4)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.Text = "Options"
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup5.ItemLinks.Add(Me.BarButtonItem6)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.bbAttachPDF, True)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.bbEmailAsAttachment)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.bbSendViaDocuSign)
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        Me.RibbonPageGroup5.Text = "Actions"
        '
        'RibbonPageGroup6
        '
        Me.RibbonPageGroup6.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup6.ItemLinks.Add(Me.BarToggleSwitchItem2)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.bbCurrentRecordOnly)
        Me.RibbonPageGroup6.Name = "RibbonPageGroup6"
        Me.RibbonPageGroup6.Text = "Options"
        '
        'btnAddScript
        '
        Me.btnAddScript.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddScript.Enabled = False
        Me.btnAddScript.ImageOptions.ImageIndex = 1
        Me.btnAddScript.ImageOptions.ImageList = Me.ImageList1
        Me.btnAddScript.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnAddScript.Location = New System.Drawing.Point(1043, 525)
        Me.btnAddScript.Name = "btnAddScript"
        Me.btnAddScript.Size = New System.Drawing.Size(124, 146)
        Me.btnAddScript.TabIndex = 71
        Me.btnAddScript.Text = "Add to script"
        '
        'lblImage
        '
        Me.lblImage.AutoSize = True
        Me.lblImage.Location = New System.Drawing.Point(8, 42)
        Me.lblImage.Name = "lblImage"
        Me.lblImage.Size = New System.Drawing.Size(39, 13)
        Me.lblImage.TabIndex = 264
        Me.lblImage.Text = "Image:"
        '
        'lblButtonPreview
        '
        Me.lblButtonPreview.AutoSize = True
        Me.lblButtonPreview.Location = New System.Drawing.Point(264, 8)
        Me.lblButtonPreview.Name = "lblButtonPreview"
        Me.lblButtonPreview.Size = New System.Drawing.Size(82, 13)
        Me.lblButtonPreview.TabIndex = 263
        Me.lblButtonPreview.Text = "Button Preview:"
        '
        'btnImageRemove
        '
        Me.btnImageRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImageRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImageRemove.Location = New System.Drawing.Point(150, 35)
        Me.btnImageRemove.Name = "btnImageRemove"
        Me.btnImageRemove.Size = New System.Drawing.Size(65, 26)
        Me.btnImageRemove.TabIndex = 262
        Me.btnImageRemove.Text = "Remove"
        Me.btnImageRemove.UseVisualStyleBackColor = True
        '
        'uiBtnDesign
        '
        Me.uiBtnDesign.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnDesign.ImageOptions.ImageIndex = 2
        Me.uiBtnDesign.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.uiBtnDesign.Location = New System.Drawing.Point(264, 24)
        Me.uiBtnDesign.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnDesign.LookAndFeel.UseWindowsXPTheme = True
        Me.uiBtnDesign.Name = "uiBtnDesign"
        Me.uiBtnDesign.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnDesign.Size = New System.Drawing.Size(157, 37)
        Me.uiBtnDesign.TabIndex = 261
        '
        'btnImage
        '
        Me.btnImage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImage.Location = New System.Drawing.Point(49, 36)
        Me.btnImage.Name = "btnImage"
        Me.btnImage.Size = New System.Drawing.Size(95, 26)
        Me.btnImage.TabIndex = 260
        Me.btnImage.Text = "Select Image"
        Me.btnImage.UseVisualStyleBackColor = True
        '
        'txtButtonText
        '
        Me.txtButtonText.AlignLabel = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtButtonText.AlignText = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtButtonText.BackGroundColor = System.Drawing.Color.White
        Me.txtButtonText.BorderColor = System.Drawing.Color.DarkGray
        Me.txtButtonText.BorderSize = 1
        Me.txtButtonText.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtButtonText.CornerDiameter = 4
        Me.txtButtonText.DataType = Common.Classes.CustomControls.DataTypes.TextString
        Me.txtButtonText.DateValue = New Date(CType(0, Long))
        Me.txtButtonText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtButtonText.FontColor = System.Drawing.Color.Black
        Me.txtButtonText.Fonts = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtButtonText.hasPickList = False
        Me.txtButtonText.ImpactBorderStyle = Common.Classes.CustomControls.ImpactBorderStyle.AllBorders
        Me.txtButtonText.isReadOnly = False
        Me.txtButtonText.LabelText = Nothing
        Me.txtButtonText.LabelWidth = 90
        Me.txtButtonText.LayoutFieldText = ""
        Me.txtButtonText.LayoutLabelText = ""
        Me.txtButtonText.Location = New System.Drawing.Point(49, 6)
        Me.txtButtonText.MultiLine = False
        Me.txtButtonText.Name = "txtButtonText"
        Me.txtButtonText.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.txtButtonText.ShowLabel = False
        Me.txtButtonText.Size = New System.Drawing.Size(177, 24)
        Me.txtButtonText.SoftenUnFocus = True
        Me.txtButtonText.TabIndex = 259
        Me.txtButtonText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtButtonText.UseSystemPasswordChar = False
        Me.txtButtonText.Value = ""
        '
        'lbltext
        '
        Me.lbltext.AutoSize = True
        Me.lbltext.Location = New System.Drawing.Point(16, 12)
        Me.lbltext.Name = "lbltext"
        Me.lbltext.Size = New System.Drawing.Size(31, 13)
        Me.lbltext.TabIndex = 258
        Me.lbltext.Text = "Text:"
        '
        'pnlButton
        '
        Me.pnlButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlButton.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlButton.Controls.Add(Me.txtButtonText)
        Me.pnlButton.Controls.Add(Me.lblImage)
        Me.pnlButton.Controls.Add(Me.lbltext)
        Me.pnlButton.Controls.Add(Me.lblButtonPreview)
        Me.pnlButton.Controls.Add(Me.btnImage)
        Me.pnlButton.Controls.Add(Me.btnImageRemove)
        Me.pnlButton.Controls.Add(Me.uiBtnDesign)
        Me.pnlButton.Location = New System.Drawing.Point(627, 6)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(457, 67)
        Me.pnlButton.TabIndex = 266
        '
        'StyleControlWhite
        '
        Me.StyleControlWhite.LookAndFeel.SkinName = "Office 2019 White"
        Me.StyleControlWhite.LookAndFeel.UseDefaultLookAndFeel = False
        Me.StyleControlWhite.PropertiesBar.AllowLinkLighting = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 164)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1155, 355)
        Me.TabControl1.TabIndex = 268
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.RichEditScript)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1147, 329)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Script"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lstFieldsSet)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(944, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 323)
        Me.Panel1.TabIndex = 12
        '
        'lstFieldsSet
        '
        Me.lstFieldsSet.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lstFieldsSet.Appearance.Options.UseForeColor = True
        Me.lstFieldsSet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFieldsSet.IncrementalSearch = True
        Me.lstFieldsSet.Location = New System.Drawing.Point(0, 166)
        Me.lstFieldsSet.Name = "lstFieldsSet"
        Me.lstFieldsSet.Size = New System.Drawing.Size(200, 157)
        Me.lstFieldsSet.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lstFieldsGet)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 166)
        Me.Panel2.TabIndex = 263
        '
        'lstFieldsGet
        '
        Me.lstFieldsGet.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lstFieldsGet.Appearance.Options.UseForeColor = True
        Me.lstFieldsGet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFieldsGet.IncrementalSearch = True
        Me.lstFieldsGet.Location = New System.Drawing.Point(0, 0)
        Me.lstFieldsGet.Name = "lstFieldsGet"
        Me.lstFieldsGet.Size = New System.Drawing.Size(200, 166)
        Me.lstFieldsGet.TabIndex = 2
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.RichEditFunctions)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1147, 329)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "ChatGPT"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'RichEditFunctions
        '
        Me.RichEditFunctions.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Simple
        Me.RichEditFunctions.Appearance.Text.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.RichEditFunctions.Appearance.Text.Options.UseFont = True
        Me.RichEditFunctions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichEditFunctions.LayoutUnit = DevExpress.XtraRichEdit.DocumentLayoutUnit.Pixel
        Me.RichEditFunctions.Location = New System.Drawing.Point(3, 3)
        Me.RichEditFunctions.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.RichEditFunctions.LookAndFeel.UseDefaultLookAndFeel = False
        Me.RichEditFunctions.LookAndFeel.UseWindowsXPTheme = True
        Me.RichEditFunctions.MenuManager = Me.RibbonControl
        Me.RichEditFunctions.Name = "RichEditFunctions"
        Me.RichEditFunctions.Options.AutoCorrect.DetectUrls = False
        Me.RichEditFunctions.Options.AutoCorrect.ReplaceTextAsYouType = False
        Me.RichEditFunctions.Options.DocumentCapabilities.Bookmarks = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditFunctions.Options.DocumentCapabilities.CharacterStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditFunctions.Options.DocumentCapabilities.HeadersFooters = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditFunctions.Options.DocumentCapabilities.Hyperlinks = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditFunctions.Options.DocumentCapabilities.InlinePictures = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditFunctions.Options.DocumentCapabilities.Numbering.Bulleted = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditFunctions.Options.DocumentCapabilities.Numbering.MultiLevel = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditFunctions.Options.DocumentCapabilities.ParagraphFormatting = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditFunctions.Options.DocumentCapabilities.Paragraphs = DevExpress.XtraRichEdit.DocumentCapability.Enabled
        Me.RichEditFunctions.Options.DocumentCapabilities.ParagraphStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditFunctions.Options.DocumentCapabilities.Sections = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditFunctions.Options.DocumentCapabilities.Tables = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditFunctions.Options.DocumentCapabilities.TableStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.RichEditFunctions.Options.DocumentSaveOptions.CurrentFormat = DevExpress.XtraRichEdit.DocumentFormat.PlainText
        Me.RichEditFunctions.Options.DocumentSaveOptions.DefaultFormat = DevExpress.XtraRichEdit.DocumentFormat.PlainText
        Me.RichEditFunctions.Options.HorizontalRuler.Visibility = DevExpress.XtraRichEdit.RichEditRulerVisibility.Hidden
        Me.RichEditFunctions.Size = New System.Drawing.Size(1141, 323)
        Me.RichEditFunctions.TabIndex = 12
        Me.RichEditFunctions.Views.DraftView.AllowDisplayLineNumbers = True
        Me.RichEditFunctions.Views.DraftView.Padding = New DevExpress.Portable.PortablePadding(60, 4, 0, 0)
        Me.RichEditFunctions.Views.PrintLayoutView.AdjustColorsToSkins = True
        Me.RichEditFunctions.Views.SimpleView.AllowDisplayLineNumbers = True
        Me.RichEditFunctions.Views.SimpleView.Padding = New DevExpress.Portable.PortablePadding(20, 4, 4, 0)
        '
        'frmMathFunctionEdit
        '
        Me.AcceptButton = Me.uiBtnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.UiBtnCancel
        Me.ClientSize = New System.Drawing.Size(1179, 676)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.pnlButton)
        Me.Controls.Add(Me.btnAddScript)
        Me.Controls.Add(Me.TreeView2)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.cboMathEntityLanguage)
        Me.Controls.Add(Me.pnlProperties)
        Me.Controls.Add(Me.RibbonControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmMathFunctionEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Scripts"
        CType(Me.spnOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.odsViewNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ViewNames, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProperties.ResumeLayout(False)
        Me.pnlProperties.PerformLayout()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleControlGrey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButton.ResumeLayout(False)
        Me.pnlButton.PerformLayout()
        CType(Me.StyleControlWhite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.lstFieldsSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.lstFieldsGet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
