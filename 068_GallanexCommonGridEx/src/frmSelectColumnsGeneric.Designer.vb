<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectColumnsGeneric
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbAvail As Gallanex.Common.Classes.CustomControls.ListBoxGallanex
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbVisible As Gallanex.Common.Classes.CustomControls.ListBoxGallanex
    Friend WithEvents uiBtnAdd As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnRemove As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoveUp As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoveDown As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnSave As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnEdit As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkShowContact As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowCompany As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowGroup As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiCboDisplayChildren As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiCboDisplayParent As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents chkShowParent As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiButton1 As Janus.Windows.EditControls.UIButton
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents pnlOptions As System.Windows.Forms.Panel
    Friend WithEvents pnlLists As System.Windows.Forms.Panel
    Friend WithEvents chkShowChild As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiBtnColumnSets As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkShowSystemFields As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowTableNames As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowOpportunity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelURLGallanex11 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents pnlSelectors As System.Windows.Forms.Panel
    Friend WithEvents UiBtnColumnNew As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblSpeedWarning As System.Windows.Forms.Label
    Friend WithEvents uiBtnRefresh As Janus.Windows.EditControls.UIButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UiComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectColumnsGeneric))
        Me.lbAvail = New Gallanex.Common.Classes.CustomControls.ListBoxGallanex()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbVisible = New Gallanex.Common.Classes.CustomControls.ListBoxGallanex()
        Me.uiBtnAdd = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnRemove = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnMoveUp = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnMoveDown = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnSave = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnEdit = New Janus.Windows.EditControls.UIButton()
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton()
        Me.chkShowContact = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowCompany = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowGroup = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowParent = New DevExpress.XtraEditors.CheckEdit()
        Me.UiCboDisplayParent = New Janus.Windows.EditControls.UIComboBox()
        Me.UiCboDisplayChildren = New Janus.Windows.EditControls.UIComboBox()
        Me.chkShowSystemFields = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowTableNames = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowChild = New DevExpress.XtraEditors.CheckEdit()
        Me.UiButton1 = New Janus.Windows.EditControls.UIButton()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.uiBtnRefresh = New Janus.Windows.EditControls.UIButton()
        Me.lblSpeedWarning = New System.Windows.Forms.Label()
        Me.UiBtnColumnSets = New Janus.Windows.EditControls.UIButton()
        Me.pnlOptions = New System.Windows.Forms.Panel()
        Me.UsrPanelURLGallanex11 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.UiBtnColumnNew = New Janus.Windows.EditControls.UIButton()
        Me.pnlLists = New System.Windows.Forms.Panel()
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.pnlSelectors = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkShowOpportunity = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.chkShowContact.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowParent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowSystemFields.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowTableNames.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowChild.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtons.SuspendLayout()
        Me.pnlOptions.SuspendLayout()
        Me.UsrPanelURLGallanex11.SuspendLayout()
        Me.pnlLists.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.pnlSelectors.SuspendLayout()
        CType(Me.chkShowOpportunity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbAvail
        '
        Me.lbAvail.ACTBindable = True
        Me.lbAvail.ACTField = ""
        Me.lbAvail.ACTisRemovable = "True"
        Me.lbAvail.ACTSecurity = ""
        Me.lbAvail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAvail.BackColor = System.Drawing.Color.White
        Me.lbAvail.isEnabled = True
        Me.lbAvail.isVisible = True
        Me.lbAvail.ItemHeight = 15
        Me.lbAvail.Location = New System.Drawing.Point(16, 51)
        Me.lbAvail.Name = "lbAvail"
        Me.lbAvail.Size = New System.Drawing.Size(261, 229)
        Me.lbAvail.TabIndex = 0
        Me.lbAvail.Tooltip = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(18, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Available Columns:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(414, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(191, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Show these columns in this order:"
        '
        'lbVisible
        '
        Me.lbVisible.ACTBindable = True
        Me.lbVisible.ACTField = ""
        Me.lbVisible.ACTisRemovable = "True"
        Me.lbVisible.ACTSecurity = ""
        Me.lbVisible.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbVisible.BackColor = System.Drawing.Color.White
        Me.lbVisible.isEnabled = True
        Me.lbVisible.isVisible = True
        Me.lbVisible.ItemHeight = 15
        Me.lbVisible.Location = New System.Drawing.Point(412, 51)
        Me.lbVisible.Name = "lbVisible"
        Me.lbVisible.Size = New System.Drawing.Size(247, 229)
        Me.lbVisible.TabIndex = 5
        Me.lbVisible.Tooltip = ""
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAdd.Location = New System.Drawing.Point(302, 51)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(75, 26)
        Me.uiBtnAdd.TabIndex = 1
        Me.uiBtnAdd.Text = "Add -->"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemove.Location = New System.Drawing.Point(302, 79)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(75, 26)
        Me.uiBtnRemove.TabIndex = 2
        Me.uiBtnRemove.Text = "<- Remove"
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(302, 113)
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(75, 26)
        Me.uiBtnMoveUp.TabIndex = 3
        Me.uiBtnMoveUp.Text = "Move Up"
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(302, 145)
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(76, 26)
        Me.uiBtnMoveDown.TabIndex = 4
        Me.uiBtnMoveDown.Text = "Move Down"
        '
        'uiBtnSave
        '
        Me.uiBtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnSave.Location = New System.Drawing.Point(446, 10)
        Me.uiBtnSave.Name = "uiBtnSave"
        Me.uiBtnSave.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnSave.TabIndex = 0
        Me.uiBtnSave.Text = "&Save"
        '
        'uiBtnEdit
        '
        Me.uiBtnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnEdit.Enabled = False
        Me.uiBtnEdit.Location = New System.Drawing.Point(412, 35)
        Me.uiBtnEdit.Name = "uiBtnEdit"
        Me.uiBtnEdit.Size = New System.Drawing.Size(247, 31)
        Me.uiBtnEdit.TabIndex = 7
        Me.uiBtnEdit.Text = "Edit column : "
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(559, 9)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "&Cancel"
        '
        'chkShowContact
        '
        Me.chkShowContact.Location = New System.Drawing.Point(0, 25)
        Me.chkShowContact.Name = "chkShowContact"
        Me.chkShowContact.Properties.Caption = "Contact"
        Me.chkShowContact.Size = New System.Drawing.Size(67, 19)
        Me.chkShowContact.TabIndex = 0
        '
        'chkShowCompany
        '
        Me.chkShowCompany.Location = New System.Drawing.Point(0, 45)
        Me.chkShowCompany.Name = "chkShowCompany"
        Me.chkShowCompany.Properties.Caption = "Company"
        Me.chkShowCompany.Size = New System.Drawing.Size(78, 19)
        Me.chkShowCompany.TabIndex = 1
        '
        'chkShowGroup
        '
        Me.chkShowGroup.Location = New System.Drawing.Point(0, 65)
        Me.chkShowGroup.Name = "chkShowGroup"
        Me.chkShowGroup.Properties.Caption = "Group"
        Me.chkShowGroup.Size = New System.Drawing.Size(60, 19)
        Me.chkShowGroup.TabIndex = 2
        '
        'chkShowParent
        '
        Me.chkShowParent.Location = New System.Drawing.Point(0, 103)
        Me.chkShowParent.Name = "chkShowParent"
        Me.chkShowParent.Properties.Caption = "Parent"
        Me.chkShowParent.Size = New System.Drawing.Size(62, 19)
        Me.chkShowParent.TabIndex = 3
        '
        'UiCboDisplayParent
        '
        Me.UiCboDisplayParent.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCboDisplayParent.Enabled = False
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.IsSeparator = False
        UiComboBoxItem1.Text = "Hide Table Names"
        UiComboBoxItem1.Value = "None"
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.IsSeparator = False
        UiComboBoxItem2.Text = "Prefix Table Names"
        UiComboBoxItem2.Value = "Prefix"
        UiComboBoxItem3.FormatStyle.Alpha = 0
        UiComboBoxItem3.IsSeparator = False
        UiComboBoxItem3.Text = "Suffix Table Names"
        UiComboBoxItem3.Value = "Suffix"
        Me.UiCboDisplayParent.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem2, UiComboBoxItem3})
        Me.UiCboDisplayParent.Location = New System.Drawing.Point(0, 124)
        Me.UiCboDisplayParent.Name = "UiCboDisplayParent"
        Me.UiCboDisplayParent.Size = New System.Drawing.Size(93, 21)
        Me.UiCboDisplayParent.TabIndex = 4
        '
        'UiCboDisplayChildren
        '
        Me.UiCboDisplayChildren.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCboDisplayChildren.Enabled = False
        UiComboBoxItem4.FormatStyle.Alpha = 0
        UiComboBoxItem4.IsSeparator = False
        UiComboBoxItem4.Text = "Hide Table Names"
        UiComboBoxItem4.Value = "None"
        UiComboBoxItem5.FormatStyle.Alpha = 0
        UiComboBoxItem5.IsSeparator = False
        UiComboBoxItem5.Text = "Prefix Table Names"
        UiComboBoxItem5.Value = "Prefix"
        UiComboBoxItem6.FormatStyle.Alpha = 0
        UiComboBoxItem6.IsSeparator = False
        UiComboBoxItem6.Text = "Suffix Table Names"
        UiComboBoxItem6.Value = "Suffix"
        Me.UiCboDisplayChildren.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem4, UiComboBoxItem5, UiComboBoxItem6})
        Me.UiCboDisplayChildren.Location = New System.Drawing.Point(279, 64)
        Me.UiCboDisplayChildren.Name = "UiCboDisplayChildren"
        Me.UiCboDisplayChildren.Size = New System.Drawing.Size(130, 21)
        Me.UiCboDisplayChildren.TabIndex = 6
        Me.UiCboDisplayChildren.Visible = False
        '
        'chkShowSystemFields
        '
        Me.chkShowSystemFields.Location = New System.Drawing.Point(0, 174)
        Me.chkShowSystemFields.Name = "chkShowSystemFields"
        Me.chkShowSystemFields.Properties.Caption = "System Fields"
        Me.chkShowSystemFields.Size = New System.Drawing.Size(102, 19)
        Me.chkShowSystemFields.TabIndex = 11
        '
        'chkShowTableNames
        '
        Me.chkShowTableNames.Location = New System.Drawing.Point(0, 193)
        Me.chkShowTableNames.Name = "chkShowTableNames"
        Me.chkShowTableNames.Properties.Caption = "Table Names"
        Me.chkShowTableNames.Size = New System.Drawing.Size(100, 19)
        Me.chkShowTableNames.TabIndex = 12
        '
        'chkShowChild
        '
        Me.chkShowChild.Enabled = False
        Me.chkShowChild.Location = New System.Drawing.Point(278, 40)
        Me.chkShowChild.Name = "chkShowChild"
        Me.chkShowChild.Properties.Caption = "Display Child Rows" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.chkShowChild.Size = New System.Drawing.Size(131, 19)
        Me.chkShowChild.TabIndex = 5
        Me.chkShowChild.Visible = False
        '
        'UiButton1
        '
        Me.UiButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiButton1.Location = New System.Drawing.Point(13, 9)
        Me.UiButton1.Name = "UiButton1"
        Me.UiButton1.Size = New System.Drawing.Size(80, 30)
        Me.UiButton1.TabIndex = 2
        Me.UiButton1.Text = "Options"
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.uiBtnRefresh)
        Me.pnlButtons.Controls.Add(Me.lblSpeedWarning)
        Me.pnlButtons.Controls.Add(Me.uiBtnCancel)
        Me.pnlButtons.Controls.Add(Me.uiBtnSave)
        Me.pnlButtons.Controls.Add(Me.UiButton1)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 417)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(675, 51)
        Me.pnlButtons.TabIndex = 2
        '
        'uiBtnRefresh
        '
        Me.uiBtnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRefresh.Location = New System.Drawing.Point(103, 8)
        Me.uiBtnRefresh.Name = "uiBtnRefresh"
        Me.uiBtnRefresh.Size = New System.Drawing.Size(80, 30)
        Me.uiBtnRefresh.TabIndex = 17
        Me.uiBtnRefresh.Text = "Refresh"
        '
        'lblSpeedWarning
        '
        Me.lblSpeedWarning.BackColor = System.Drawing.Color.Transparent
        Me.lblSpeedWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpeedWarning.ForeColor = System.Drawing.Color.DarkRed
        Me.lblSpeedWarning.Location = New System.Drawing.Point(205, 13)
        Me.lblSpeedWarning.Name = "lblSpeedWarning"
        Me.lblSpeedWarning.Size = New System.Drawing.Size(233, 29)
        Me.lblSpeedWarning.TabIndex = 16
        Me.lblSpeedWarning.Text = "Note - A slower refresh occurs when displaying columns from multiple tables."
        Me.lblSpeedWarning.Visible = False
        '
        'UiBtnColumnSets
        '
        Me.UiBtnColumnSets.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnColumnSets.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.UiBtnColumnSets.Location = New System.Drawing.Point(16, 35)
        Me.UiBtnColumnSets.Name = "UiBtnColumnSets"
        Me.UiBtnColumnSets.Size = New System.Drawing.Size(124, 31)
        Me.UiBtnColumnSets.TabIndex = 3
        Me.UiBtnColumnSets.Text = "New Column Set"
        '
        'pnlOptions
        '
        Me.pnlOptions.Controls.Add(Me.UsrPanelURLGallanex11)
        Me.pnlOptions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlOptions.Location = New System.Drawing.Point(0, 338)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(675, 79)
        Me.pnlOptions.TabIndex = 1
        Me.pnlOptions.Visible = False
        '
        'UsrPanelURLGallanex11
        '
        Me.UsrPanelURLGallanex11.BackColor = System.Drawing.Color.White
        Me.UsrPanelURLGallanex11.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelURLGallanex11.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelURLGallanex11.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelURLGallanex11.Controls.Add(Me.UiBtnColumnNew)
        Me.UsrPanelURLGallanex11.Controls.Add(Me.chkShowChild)
        Me.UsrPanelURLGallanex11.Controls.Add(Me.UiCboDisplayChildren)
        Me.UsrPanelURLGallanex11.Controls.Add(Me.uiBtnEdit)
        Me.UsrPanelURLGallanex11.Controls.Add(Me.UiBtnColumnSets)
        Me.UsrPanelURLGallanex11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrPanelURLGallanex11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelURLGallanex11.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelURLGallanex11.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelURLGallanex11.Name = "UsrPanelURLGallanex11"
        Me.UsrPanelURLGallanex11.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelURLGallanex11.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelURLGallanex11.PanelHotTrack = False
        Me.UsrPanelURLGallanex11.PanelShowHelp = False
        Me.UsrPanelURLGallanex11.PanelShowVideo = False
        Me.UsrPanelURLGallanex11.PanelTitle = "Options"
        Me.UsrPanelURLGallanex11.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelURLGallanex11.Size = New System.Drawing.Size(675, 79)
        Me.UsrPanelURLGallanex11.TabIndex = 161
        '
        'UiBtnColumnNew
        '
        Me.UiBtnColumnNew.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnColumnNew.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.UiBtnColumnNew.Location = New System.Drawing.Point(148, 35)
        Me.UiBtnColumnNew.Name = "UiBtnColumnNew"
        Me.UiBtnColumnNew.Size = New System.Drawing.Size(104, 31)
        Me.UiBtnColumnNew.TabIndex = 8
        Me.UiBtnColumnNew.Text = "New Column"
        Me.UiBtnColumnNew.Visible = False
        '
        'pnlLists
        '
        Me.pnlLists.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.pnlLists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLists.Location = New System.Drawing.Point(0, 0)
        Me.pnlLists.Name = "pnlLists"
        Me.pnlLists.Size = New System.Drawing.Size(675, 338)
        Me.pnlLists.TabIndex = 0
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBtnMoveDown)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.lbAvail)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBtnAdd)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBtnMoveUp)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.lbVisible)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.uiBtnRemove)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label1)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.Label2)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.pnlSelectors)
        Me.UsrPanelUrlGallanex2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://help.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelHotTrack = False
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Select columns to display"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(675, 338)
        Me.UsrPanelUrlGallanex2.TabIndex = 165
        '
        'pnlSelectors
        '
        Me.pnlSelectors.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSelectors.Controls.Add(Me.Label8)
        Me.pnlSelectors.Controls.Add(Me.chkShowTableNames)
        Me.pnlSelectors.Controls.Add(Me.chkShowContact)
        Me.pnlSelectors.Controls.Add(Me.Label3)
        Me.pnlSelectors.Controls.Add(Me.chkShowGroup)
        Me.pnlSelectors.Controls.Add(Me.UiCboDisplayParent)
        Me.pnlSelectors.Controls.Add(Me.chkShowParent)
        Me.pnlSelectors.Controls.Add(Me.chkShowSystemFields)
        Me.pnlSelectors.Controls.Add(Me.chkShowCompany)
        Me.pnlSelectors.Controls.Add(Me.chkShowOpportunity)
        Me.pnlSelectors.Location = New System.Drawing.Point(302, 177)
        Me.pnlSelectors.Name = "pnlSelectors"
        Me.pnlSelectors.Size = New System.Drawing.Size(102, 232)
        Me.pnlSelectors.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(2, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 15)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Show fields:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(0, 158)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 15)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Options"
        '
        'chkShowOpportunity
        '
        Me.chkShowOpportunity.Location = New System.Drawing.Point(0, 84)
        Me.chkShowOpportunity.Name = "chkShowOpportunity"
        Me.chkShowOpportunity.Properties.Caption = "Opportunity"
        Me.chkShowOpportunity.Size = New System.Drawing.Size(88, 19)
        Me.chkShowOpportunity.TabIndex = 6
        '
        'frmSelectColumnsGeneric
        '
        Me.AcceptButton = Me.uiBtnAdd
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(675, 468)
        Me.Controls.Add(Me.pnlLists)
        Me.Controls.Add(Me.pnlOptions)
        Me.Controls.Add(Me.pnlButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectColumnsGeneric"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Columns Layout"
        CType(Me.chkShowContact.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowParent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowSystemFields.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowTableNames.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowChild.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlOptions.ResumeLayout(False)
        Me.UsrPanelURLGallanex11.ResumeLayout(False)
        Me.pnlLists.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.pnlSelectors.ResumeLayout(False)
        Me.pnlSelectors.PerformLayout()
        CType(Me.chkShowOpportunity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
