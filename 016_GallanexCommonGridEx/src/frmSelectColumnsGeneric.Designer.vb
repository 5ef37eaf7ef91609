Imports Gallanex.Common.Classes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSelectColumnsGeneric
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkShowContact As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowCompany As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowGroup As System.Windows.Forms.CheckBox
    Friend WithEvents UiCboDisplayChildren As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiCboDisplayParent As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents chkShowParent As System.Windows.Forms.CheckBox
    Friend WithEvents UiButton1 As Janus.Windows.EditControls.UIButton
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents pnlOptions As System.Windows.Forms.Panel
    Friend WithEvents pnlLists As System.Windows.Forms.Panel
    Friend WithEvents chkShowChild As System.Windows.Forms.CheckBox
    Friend WithEvents UiBtnColumnSets As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkShowSystemFields As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowTableNames As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowOpportunity As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents UsrPanelUrlGallanex2 As usrPanelUrlGallanex
    Friend WithEvents UsrPanelURLGallanex11 As usrPanelUrlGallanex
    Friend WithEvents pnlSelectors As System.Windows.Forms.Panel
    Friend WithEvents UiBtnColumnNew As Janus.Windows.EditControls.UIButton
    Friend WithEvents lblSpeedWarning As System.Windows.Forms.Label
    Friend WithEvents uiBtnRefresh As Janus.Windows.EditControls.UIButton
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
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
        Me.chkShowContact = New System.Windows.Forms.CheckBox()
        Me.chkShowCompany = New System.Windows.Forms.CheckBox()
        Me.chkShowGroup = New System.Windows.Forms.CheckBox()
        Me.chkShowParent = New System.Windows.Forms.CheckBox()
        Me.UiCboDisplayParent = New Janus.Windows.EditControls.UIComboBox()
        Me.UiCboDisplayChildren = New Janus.Windows.EditControls.UIComboBox()
        Me.chkShowSystemFields = New System.Windows.Forms.CheckBox()
        Me.chkShowTableNames = New System.Windows.Forms.CheckBox()
        Me.chkShowChild = New System.Windows.Forms.CheckBox()
        Me.UiButton1 = New Janus.Windows.EditControls.UIButton()
        Me.pnlButtons = New System.Windows.Forms.Panel()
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
        Me.chkShowOpportunity = New System.Windows.Forms.CheckBox()
        Me.uiBtnRefresh = New Janus.Windows.EditControls.UIButton()
        Me.pnlButtons.SuspendLayout()
        Me.pnlOptions.SuspendLayout()
        Me.UsrPanelURLGallanex11.SuspendLayout()
        Me.pnlLists.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.pnlSelectors.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbAvail
        '
        Me.lbAvail.ACTBindable = True
        Me.lbAvail.ACTField = ""
        Me.lbAvail.ACTisRemovable = "True"
        Me.lbAvail.ACTSecurity = ""
        Me.lbAvail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lbAvail.BackColor = System.Drawing.Color.White
        Me.lbAvail.isEnabled = True
        Me.lbAvail.isVisible = True
        Me.lbAvail.ItemHeight = 15
        Me.lbAvail.Location = New System.Drawing.Point(16, 51)
        Me.lbAvail.Name = "lbAvail"
        Me.lbAvail.Size = New System.Drawing.Size(261, 259)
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
        Me.lbVisible.Size = New System.Drawing.Size(247, 259)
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
        Me.chkShowContact.AutoSize = True
        Me.chkShowContact.BackColor = System.Drawing.Color.Transparent
        Me.chkShowContact.Location = New System.Drawing.Point(0, 25)
        Me.chkShowContact.Name = "chkShowContact"
        Me.chkShowContact.Size = New System.Drawing.Size(67, 19)
        Me.chkShowContact.TabIndex = 0
        Me.chkShowContact.Text = "Contact"
        Me.chkShowContact.UseVisualStyleBackColor = False
        '
        'chkShowCompany
        '
        Me.chkShowCompany.AutoSize = True
        Me.chkShowCompany.BackColor = System.Drawing.Color.Transparent
        Me.chkShowCompany.Location = New System.Drawing.Point(0, 45)
        Me.chkShowCompany.Name = "chkShowCompany"
        Me.chkShowCompany.Size = New System.Drawing.Size(78, 19)
        Me.chkShowCompany.TabIndex = 1
        Me.chkShowCompany.Text = "Company"
        Me.chkShowCompany.UseVisualStyleBackColor = False
        '
        'chkShowGroup
        '
        Me.chkShowGroup.AutoSize = True
        Me.chkShowGroup.BackColor = System.Drawing.Color.Transparent
        Me.chkShowGroup.Location = New System.Drawing.Point(0, 65)
        Me.chkShowGroup.Name = "chkShowGroup"
        Me.chkShowGroup.Size = New System.Drawing.Size(60, 19)
        Me.chkShowGroup.TabIndex = 2
        Me.chkShowGroup.Text = "Group"
        Me.chkShowGroup.UseVisualStyleBackColor = False
        '
        'chkShowParent
        '
        Me.chkShowParent.AutoSize = True
        Me.chkShowParent.BackColor = System.Drawing.Color.Transparent
        Me.chkShowParent.Location = New System.Drawing.Point(0, 103)
        Me.chkShowParent.Name = "chkShowParent"
        Me.chkShowParent.Size = New System.Drawing.Size(62, 19)
        Me.chkShowParent.TabIndex = 3
        Me.chkShowParent.Text = "Parent"
        Me.chkShowParent.UseVisualStyleBackColor = False
        '
        'UiCboDisplayParent
        '
        Me.UiCboDisplayParent.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCboDisplayParent.Enabled = False
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.IsSeparator = False
        UIComboBoxItem1.Text = "Hide Table Names"
        UIComboBoxItem1.Value = "None"
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.IsSeparator = False
        UIComboBoxItem2.Text = "Prefix Table Names"
        UIComboBoxItem2.Value = "Prefix"
        UIComboBoxItem3.FormatStyle.Alpha = 0
        UIComboBoxItem3.IsSeparator = False
        UIComboBoxItem3.Text = "Suffix Table Names"
        UIComboBoxItem3.Value = "Suffix"
        Me.UiCboDisplayParent.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2, UIComboBoxItem3})
        Me.UiCboDisplayParent.Location = New System.Drawing.Point(0, 124)
        Me.UiCboDisplayParent.Name = "UiCboDisplayParent"
        Me.UiCboDisplayParent.Size = New System.Drawing.Size(93, 21)
        Me.UiCboDisplayParent.TabIndex = 4
        '
        'UiCboDisplayChildren
        '
        Me.UiCboDisplayChildren.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCboDisplayChildren.Enabled = False
        UIComboBoxItem4.FormatStyle.Alpha = 0
        UIComboBoxItem4.IsSeparator = False
        UIComboBoxItem4.Text = "Hide Table Names"
        UIComboBoxItem4.Value = "None"
        UIComboBoxItem5.FormatStyle.Alpha = 0
        UIComboBoxItem5.IsSeparator = False
        UIComboBoxItem5.Text = "Prefix Table Names"
        UIComboBoxItem5.Value = "Prefix"
        UIComboBoxItem6.FormatStyle.Alpha = 0
        UIComboBoxItem6.IsSeparator = False
        UIComboBoxItem6.Text = "Suffix Table Names"
        UIComboBoxItem6.Value = "Suffix"
        Me.UiCboDisplayChildren.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem4, UIComboBoxItem5, UIComboBoxItem6})
        Me.UiCboDisplayChildren.Location = New System.Drawing.Point(279, 64)
        Me.UiCboDisplayChildren.Name = "UiCboDisplayChildren"
        Me.UiCboDisplayChildren.Size = New System.Drawing.Size(130, 21)
        Me.UiCboDisplayChildren.TabIndex = 6
        Me.UiCboDisplayChildren.Visible = False
        '
        'chkShowSystemFields
        '
        Me.chkShowSystemFields.AutoSize = True
        Me.chkShowSystemFields.BackColor = System.Drawing.Color.Transparent
        Me.chkShowSystemFields.Location = New System.Drawing.Point(0, 174)
        Me.chkShowSystemFields.Name = "chkShowSystemFields"
        Me.chkShowSystemFields.Size = New System.Drawing.Size(102, 19)
        Me.chkShowSystemFields.TabIndex = 11
        Me.chkShowSystemFields.Text = "System Fields"
        Me.chkShowSystemFields.UseVisualStyleBackColor = False
        '
        'chkShowTableNames
        '
        Me.chkShowTableNames.AutoSize = True
        Me.chkShowTableNames.BackColor = System.Drawing.Color.Transparent
        Me.chkShowTableNames.Location = New System.Drawing.Point(0, 193)
        Me.chkShowTableNames.Name = "chkShowTableNames"
        Me.chkShowTableNames.Size = New System.Drawing.Size(100, 19)
        Me.chkShowTableNames.TabIndex = 12
        Me.chkShowTableNames.Text = "Table Names"
        Me.chkShowTableNames.UseVisualStyleBackColor = False
        '
        'chkShowChild
        '
        Me.chkShowChild.AutoSize = True
        Me.chkShowChild.BackColor = System.Drawing.Color.Transparent
        Me.chkShowChild.Enabled = False
        Me.chkShowChild.Location = New System.Drawing.Point(278, 40)
        Me.chkShowChild.Name = "chkShowChild"
        Me.chkShowChild.Size = New System.Drawing.Size(131, 19)
        Me.chkShowChild.TabIndex = 5
        Me.chkShowChild.Text = "Display Child Rows" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.chkShowChild.UseVisualStyleBackColor = False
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
        Me.pnlButtons.Location = New System.Drawing.Point(0, 418)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(675, 50)
        Me.pnlButtons.TabIndex = 2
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
        Me.pnlOptions.Size = New System.Drawing.Size(675, 80)
        Me.pnlOptions.TabIndex = 1
        Me.pnlOptions.Visible = False
        '
        'UsrPanelURLGallanex11
        '
        Me.UsrPanelURLGallanex11.BackColor = System.Drawing.Color.White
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
        Me.UsrPanelURLGallanex11.PanelHelpURL = "http://www.vendor.example/help.aspx"
        Me.UsrPanelURLGallanex11.PanelShowHelp = False
        Me.UsrPanelURLGallanex11.PanelShowVideo = False
        Me.UsrPanelURLGallanex11.PanelTitle = "Options"
        Me.UsrPanelURLGallanex11.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelURLGallanex11.Size = New System.Drawing.Size(675, 80)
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
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://www.vendor.example/help.aspx"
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
        Me.chkShowOpportunity.AutoSize = True
        Me.chkShowOpportunity.BackColor = System.Drawing.Color.Transparent
        Me.chkShowOpportunity.Location = New System.Drawing.Point(0, 84)
        Me.chkShowOpportunity.Name = "chkShowOpportunity"
        Me.chkShowOpportunity.Size = New System.Drawing.Size(88, 19)
        Me.chkShowOpportunity.TabIndex = 6
        Me.chkShowOpportunity.Text = "Opportunity"
        Me.chkShowOpportunity.UseVisualStyleBackColor = False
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
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlOptions.ResumeLayout(False)
        Me.UsrPanelURLGallanex11.ResumeLayout(False)
        Me.UsrPanelURLGallanex11.PerformLayout()
        Me.pnlLists.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.UsrPanelUrlGallanex2.PerformLayout()
        Me.pnlSelectors.ResumeLayout(False)
        Me.pnlSelectors.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
