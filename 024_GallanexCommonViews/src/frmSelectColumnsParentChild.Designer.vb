<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectColumnsParentChild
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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowContact As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkShowGroup As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowCompany As System.Windows.Forms.CheckBox
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents chkShowSystem As System.Windows.Forms.CheckBox
    Friend WithEvents UsrPanelUrlGallanex9 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel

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
    Friend WithEvents uiBtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnEdit As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiTab1 As Janus.Windows.UI.Tab.UITab
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UiTabPageActivities As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPageContacts As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents lbAvailContacts As Gallanex.Common.Classes.CustomControls.ListBoxGallanex
    Friend WithEvents lbVisibleContacts As Gallanex.Common.Classes.CustomControls.ListBoxGallanex
    Friend WithEvents uiBtnAddContacts As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents uiBtnRemoveContacts As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoveUpContacts As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoveDownContacts As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnEditContacts As Janus.Windows.EditControls.UIButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents UiBtnAppearance As Janus.Windows.EditControls.UIButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lbAvail = New Gallanex.Common.Classes.CustomControls.ListBoxGallanex
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbVisible = New Gallanex.Common.Classes.CustomControls.ListBoxGallanex
        Me.uiBtnAdd = New Janus.Windows.EditControls.UIButton
        Me.uiBtnRemove = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveUp = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveDown = New Janus.Windows.EditControls.UIButton
        Me.uiBtnOK = New Janus.Windows.EditControls.UIButton
        Me.uiBtnEdit = New Janus.Windows.EditControls.UIButton
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton
        Me.UiTab1 = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPageActivities = New Janus.Windows.UI.Tab.UITabPage
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.chkShowSystem = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.chkShowContact = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.chkShowGroup = New System.Windows.Forms.CheckBox
        Me.chkShowCompany = New System.Windows.Forms.CheckBox
        Me.UiTabPageContacts = New Janus.Windows.UI.Tab.UITabPage
        Me.uiBtnEditContacts = New Janus.Windows.EditControls.UIButton
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.lbAvailContacts = New Gallanex.Common.Classes.CustomControls.ListBoxGallanex
        Me.lbVisibleContacts = New Gallanex.Common.Classes.CustomControls.ListBoxGallanex
        Me.uiBtnAddContacts = New Janus.Windows.EditControls.UIButton
        Me.uiBtnRemoveContacts = New Janus.Windows.EditControls.UIButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.uiBtnMoveUpContacts = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveDownContacts = New Janus.Windows.EditControls.UIButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.UiBtnAppearance = New Janus.Windows.EditControls.UIButton
        Me.UsrPanelUrlGallanex9 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Panel2 = New System.Windows.Forms.Panel
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.UiTabPageActivities.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.UiTabPageContacts.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.UsrPanelUrlGallanex9.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbAvail
        '
        Me.lbAvail.ACTBindable = True
        Me.lbAvail.ACTField = Nothing
        Me.lbAvail.ACTisRemovable = "True"
        Me.lbAvail.ACTSecurity = ""
        Me.lbAvail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAvail.BackColor = System.Drawing.Color.White
        Me.lbAvail.isEnabled = True
        Me.lbAvail.isVisible = True
        Me.lbAvail.ItemHeight = 15
        Me.lbAvail.Location = New System.Drawing.Point(5, 21)
        Me.lbAvail.Name = "lbAvail"
        Me.lbAvail.Size = New System.Drawing.Size(248, 379)
        Me.lbAvail.TabIndex = 0
        Me.lbAvail.Tooltip = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 5)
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
        Me.Label2.Location = New System.Drawing.Point(363, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(191, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Show these columns in this order:"
        '
        'lbVisible
        '
        Me.lbVisible.ACTBindable = True
        Me.lbVisible.ACTField = Nothing
        Me.lbVisible.ACTisRemovable = "True"
        Me.lbVisible.ACTSecurity = ""
        Me.lbVisible.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbVisible.BackColor = System.Drawing.Color.White
        Me.lbVisible.isEnabled = True
        Me.lbVisible.isVisible = True
        Me.lbVisible.ItemHeight = 15
        Me.lbVisible.Location = New System.Drawing.Point(363, 21)
        Me.lbVisible.Name = "lbVisible"
        Me.lbVisible.Size = New System.Drawing.Size(245, 379)
        Me.lbVisible.TabIndex = 3
        Me.lbVisible.Tooltip = ""
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAdd.Location = New System.Drawing.Point(269, 30)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(76, 27)
        Me.uiBtnAdd.TabIndex = 25
        Me.uiBtnAdd.Text = "Add -->"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemove.Location = New System.Drawing.Point(269, 62)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(76, 27)
        Me.uiBtnRemove.TabIndex = 26
        Me.uiBtnRemove.Text = "<- Remove"
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(269, 120)
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(76, 27)
        Me.uiBtnMoveUp.TabIndex = 27
        Me.uiBtnMoveUp.Text = "Move Up"
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(269, 152)
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(76, 27)
        Me.uiBtnMoveDown.TabIndex = 28
        Me.uiBtnMoveDown.Text = "Move Down"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(431, 18)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 30
        Me.uiBtnOK.Text = "&OK"
        '
        'uiBtnEdit
        '
        Me.uiBtnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnEdit.Enabled = False
        Me.uiBtnEdit.Location = New System.Drawing.Point(160, 18)
        Me.uiBtnEdit.Name = "uiBtnEdit"
        Me.uiBtnEdit.Size = New System.Drawing.Size(131, 30)
        Me.uiBtnEdit.TabIndex = 41
        Me.uiBtnEdit.Text = "Format Column : "
        Me.uiBtnEdit.Visible = False
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(544, 18)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 116
        Me.uiBtnCancel.Text = "Cancel"
        '
        'UiTab1
        '
        Me.UiTab1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiTab1.Location = New System.Drawing.Point(18, 48)
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.Size = New System.Drawing.Size(621, 451)
        Me.UiTab1.TabIndex = 118
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPageActivities, Me.UiTabPageContacts})
        '
        'UiTabPageActivities
        '
        Me.UiTabPageActivities.Controls.Add(Me.GroupPanel2)
        Me.UiTabPageActivities.Key = "Opportunities"
        Me.UiTabPageActivities.Location = New System.Drawing.Point(1, 23)
        Me.UiTabPageActivities.Name = "UiTabPageActivities"
        Me.UiTabPageActivities.Size = New System.Drawing.Size(617, 425)
        Me.UiTabPageActivities.TabStop = True
        Me.UiTabPageActivities.Text = "Primary Columns"
        '
        'GroupPanel2
        '
        Me.GroupPanel2.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel2.Controls.Add(Me.chkShowSystem)
        Me.GroupPanel2.Controls.Add(Me.lbAvail)
        Me.GroupPanel2.Controls.Add(Me.lbVisible)
        Me.GroupPanel2.Controls.Add(Me.Panel1)
        Me.GroupPanel2.Controls.Add(Me.uiBtnMoveDown)
        Me.GroupPanel2.Controls.Add(Me.uiBtnMoveUp)
        Me.GroupPanel2.Controls.Add(Me.uiBtnRemove)
        Me.GroupPanel2.Controls.Add(Me.uiBtnAdd)
        Me.GroupPanel2.Controls.Add(Me.Label1)
        Me.GroupPanel2.Controls.Add(Me.Label2)
        Me.GroupPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupPanel2.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Size = New System.Drawing.Size(617, 425)
        Me.GroupPanel2.Style.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
        Me.GroupPanel2.Style.BackColor2 = System.Drawing.Color.White
        Me.GroupPanel2.Style.BackColorGradientAngle = 90
        Me.GroupPanel2.Style.BorderBottomWidth = 1
        Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel2.Style.BorderLeftWidth = 1
        Me.GroupPanel2.Style.BorderRightWidth = 1
        Me.GroupPanel2.Style.BorderTopWidth = 1
        Me.GroupPanel2.Style.CornerDiameter = 4
        Me.GroupPanel2.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel2.TabIndex = 160
        '
        'chkShowSystem
        '
        Me.chkShowSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowSystem.BackColor = System.Drawing.Color.Transparent
        Me.chkShowSystem.Checked = True
        Me.chkShowSystem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowSystem.Location = New System.Drawing.Point(276, 335)
        Me.chkShowSystem.Name = "chkShowSystem"
        Me.chkShowSystem.Size = New System.Drawing.Size(75, 19)
        Me.chkShowSystem.TabIndex = 125
        Me.chkShowSystem.Text = "System"
        Me.chkShowSystem.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.chkShowContact)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.chkShowGroup)
        Me.Panel1.Controls.Add(Me.chkShowCompany)
        Me.Panel1.Location = New System.Drawing.Point(264, 191)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(97, 125)
        Me.Panel1.TabIndex = 126
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(11, 27)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(88, 19)
        Me.CheckBox1.TabIndex = 124
        Me.CheckBox1.Text = "Opportunity"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'chkShowContact
        '
        Me.chkShowContact.BackColor = System.Drawing.Color.Transparent
        Me.chkShowContact.Location = New System.Drawing.Point(12, 45)
        Me.chkShowContact.Name = "chkShowContact"
        Me.chkShowContact.Size = New System.Drawing.Size(69, 17)
        Me.chkShowContact.TabIndex = 120
        Me.chkShowContact.Text = "Contacts"
        Me.chkShowContact.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(8, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 15)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Show fields:"
        '
        'chkShowGroup
        '
        Me.chkShowGroup.BackColor = System.Drawing.Color.Transparent
        Me.chkShowGroup.Location = New System.Drawing.Point(12, 81)
        Me.chkShowGroup.Name = "chkShowGroup"
        Me.chkShowGroup.Size = New System.Drawing.Size(61, 17)
        Me.chkShowGroup.TabIndex = 122
        Me.chkShowGroup.Text = "Groups"
        Me.chkShowGroup.UseVisualStyleBackColor = False
        '
        'chkShowCompany
        '
        Me.chkShowCompany.BackColor = System.Drawing.Color.Transparent
        Me.chkShowCompany.Location = New System.Drawing.Point(12, 63)
        Me.chkShowCompany.Name = "chkShowCompany"
        Me.chkShowCompany.Size = New System.Drawing.Size(79, 17)
        Me.chkShowCompany.TabIndex = 121
        Me.chkShowCompany.Text = "Companies"
        Me.chkShowCompany.UseVisualStyleBackColor = False
        '
        'UiTabPageContacts
        '
        Me.UiTabPageContacts.Controls.Add(Me.uiBtnEditContacts)
        Me.UiTabPageContacts.Controls.Add(Me.GroupPanel1)
        Me.UiTabPageContacts.Key = "Products"
        Me.UiTabPageContacts.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPageContacts.Name = "UiTabPageContacts"
        Me.UiTabPageContacts.Size = New System.Drawing.Size(618, 391)
        Me.UiTabPageContacts.TabStop = True
        Me.UiTabPageContacts.Text = "Drill-down Columns (Products)"
        '
        'uiBtnEditContacts
        '
        Me.uiBtnEditContacts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnEditContacts.Enabled = False
        Me.uiBtnEditContacts.Location = New System.Drawing.Point(365, 351)
        Me.uiBtnEditContacts.Name = "uiBtnEditContacts"
        Me.uiBtnEditContacts.Size = New System.Drawing.Size(243, 30)
        Me.uiBtnEditContacts.TabIndex = 50
        Me.uiBtnEditContacts.Text = "Format Column : "
        '
        'GroupPanel1
        '
        Me.GroupPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.lbAvailContacts)
        Me.GroupPanel1.Controls.Add(Me.lbVisibleContacts)
        Me.GroupPanel1.Controls.Add(Me.uiBtnAddContacts)
        Me.GroupPanel1.Controls.Add(Me.uiBtnRemoveContacts)
        Me.GroupPanel1.Controls.Add(Me.Label3)
        Me.GroupPanel1.Controls.Add(Me.uiBtnMoveUpContacts)
        Me.GroupPanel1.Controls.Add(Me.uiBtnMoveDownContacts)
        Me.GroupPanel1.Controls.Add(Me.Label5)
        Me.GroupPanel1.Controls.Add(Me.Label6)
        Me.GroupPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(618, 391)
        Me.GroupPanel1.Style.BackColor = System.Drawing.Color.White
        Me.GroupPanel1.Style.BackColor2 = System.Drawing.Color.White
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 4
        Me.GroupPanel1.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel1.TabIndex = 160
        '
        'lbAvailContacts
        '
        Me.lbAvailContacts.ACTBindable = True
        Me.lbAvailContacts.ACTField = Nothing
        Me.lbAvailContacts.ACTisRemovable = "True"
        Me.lbAvailContacts.ACTSecurity = ""
        Me.lbAvailContacts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAvailContacts.BackColor = System.Drawing.Color.White
        Me.lbAvailContacts.isEnabled = True
        Me.lbAvailContacts.isVisible = True
        Me.lbAvailContacts.ItemHeight = 15
        Me.lbAvailContacts.Location = New System.Drawing.Point(5, 21)
        Me.lbAvailContacts.Name = "lbAvailContacts"
        Me.lbAvailContacts.Size = New System.Drawing.Size(249, 349)
        Me.lbAvailContacts.TabIndex = 42
        Me.lbAvailContacts.Tooltip = ""
        '
        'lbVisibleContacts
        '
        Me.lbVisibleContacts.ACTBindable = True
        Me.lbVisibleContacts.ACTField = Nothing
        Me.lbVisibleContacts.ACTisRemovable = "True"
        Me.lbVisibleContacts.ACTSecurity = ""
        Me.lbVisibleContacts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbVisibleContacts.BackColor = System.Drawing.Color.White
        Me.lbVisibleContacts.isEnabled = True
        Me.lbVisibleContacts.isVisible = True
        Me.lbVisibleContacts.ItemHeight = 15
        Me.lbVisibleContacts.Location = New System.Drawing.Point(364, 21)
        Me.lbVisibleContacts.Name = "lbVisibleContacts"
        Me.lbVisibleContacts.Size = New System.Drawing.Size(245, 274)
        Me.lbVisibleContacts.TabIndex = 45
        Me.lbVisibleContacts.Tooltip = ""
        '
        'uiBtnAddContacts
        '
        Me.uiBtnAddContacts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAddContacts.Location = New System.Drawing.Point(270, 30)
        Me.uiBtnAddContacts.Name = "uiBtnAddContacts"
        Me.uiBtnAddContacts.Size = New System.Drawing.Size(76, 27)
        Me.uiBtnAddContacts.TabIndex = 46
        Me.uiBtnAddContacts.Text = "Add -->"
        '
        'uiBtnRemoveContacts
        '
        Me.uiBtnRemoveContacts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemoveContacts.Location = New System.Drawing.Point(270, 62)
        Me.uiBtnRemoveContacts.Name = "uiBtnRemoveContacts"
        Me.uiBtnRemoveContacts.Size = New System.Drawing.Size(76, 27)
        Me.uiBtnRemoveContacts.TabIndex = 47
        Me.uiBtnRemoveContacts.Text = "<- Remove"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(385, 320)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(200, 32)
        Me.Label3.TabIndex = 116
        Me.Label3.Text = "Selecting Attached Contacts (Children) columns may cause a slower refresh."
        '
        'uiBtnMoveUpContacts
        '
        Me.uiBtnMoveUpContacts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMoveUpContacts.Location = New System.Drawing.Point(270, 120)
        Me.uiBtnMoveUpContacts.Name = "uiBtnMoveUpContacts"
        Me.uiBtnMoveUpContacts.Size = New System.Drawing.Size(76, 27)
        Me.uiBtnMoveUpContacts.TabIndex = 48
        Me.uiBtnMoveUpContacts.Text = "Move Up"
        '
        'uiBtnMoveDownContacts
        '
        Me.uiBtnMoveDownContacts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMoveDownContacts.Location = New System.Drawing.Point(270, 152)
        Me.uiBtnMoveDownContacts.Name = "uiBtnMoveDownContacts"
        Me.uiBtnMoveDownContacts.Size = New System.Drawing.Size(76, 27)
        Me.uiBtnMoveDownContacts.TabIndex = 49
        Me.uiBtnMoveDownContacts.Text = "Move Down"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(4, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(111, 15)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Available Columns:"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(364, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(191, 15)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "Show these columns in this order:"
        '
        'UiBtnAppearance
        '
        Me.UiBtnAppearance.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiBtnAppearance.Location = New System.Drawing.Point(16, 15)
        Me.UiBtnAppearance.Name = "UiBtnAppearance"
        Me.UiBtnAppearance.Size = New System.Drawing.Size(100, 30)
        Me.UiBtnAppearance.TabIndex = 119
        Me.UiBtnAppearance.Text = "Appearance"
        Me.UiBtnAppearance.Visible = False
        '
        'UsrPanelUrlGallanex9
        '
        Me.UsrPanelUrlGallanex9.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex9.Controls.Add(Me.UiTab1)
        Me.UsrPanelUrlGallanex9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UsrPanelUrlGallanex9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex9.Location = New System.Drawing.Point(0, 0)
        Me.UsrPanelUrlGallanex9.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex9.Name = "UsrPanelUrlGallanex9"
        Me.UsrPanelUrlGallanex9.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex9.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex9.PanelShowHelp = False
        Me.UsrPanelUrlGallanex9.PanelShowVideo = False
        Me.UsrPanelUrlGallanex9.PanelTitle = "Customize Columns"
        Me.UsrPanelUrlGallanex9.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex9.Size = New System.Drawing.Size(656, 523)
        Me.UsrPanelUrlGallanex9.TabIndex = 166
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.UiBtnAppearance)
        Me.Panel2.Controls.Add(Me.uiBtnEdit)
        Me.Panel2.Controls.Add(Me.uiBtnOK)
        Me.Panel2.Controls.Add(Me.uiBtnCancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 523)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(656, 60)
        Me.Panel2.TabIndex = 167
        '
        'frmSelectColumnsParentChild
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(656, 583)
        Me.Controls.Add(Me.UsrPanelUrlGallanex9)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectColumnsParentChild"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Customize Columns"
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.UiTabPageActivities.ResumeLayout(False)
        Me.GroupPanel2.ResumeLayout(False)
        Me.GroupPanel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.UiTabPageContacts.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel1.PerformLayout()
        Me.UsrPanelUrlGallanex9.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
