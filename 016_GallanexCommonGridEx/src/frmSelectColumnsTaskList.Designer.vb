Partial Class frmSelectColumnsTaskList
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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlLists As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents UiBtnColumnSets As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoreOptions As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkShowContact As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowCompany As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowGroup As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowParent As System.Windows.Forms.CheckBox
    Friend WithEvents pnlOptions As System.Windows.Forms.Panel
    Friend WithEvents cmbContactsDisplay As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents uichkCompressBlanksFields As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents UiChkIconTypes As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents UiChkHideMyName As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents UiChkIconSecondary As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents UiChkEachFieldOnItsOwnLine As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents UiCboFieldDivider As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiChkFieldLabels As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents UiChkIconInvitations As Janus.Windows.EditControls.UICheckBox

    Friend WithEvents picbtnCall As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents picbtnRed As System.Windows.Forms.Button
    Friend WithEvents picbtnOrange As System.Windows.Forms.Button
    Friend WithEvents picbtnGreen As System.Windows.Forms.Button
    Friend WithEvents picbtnToDo As System.Windows.Forms.Button
    Friend WithEvents picbtnMeeting As System.Windows.Forms.Button
    Friend WithEvents picbtnAlarmed As System.Windows.Forms.Button
    Friend WithEvents picbtnRecurring As System.Windows.Forms.Button
    Friend WithEvents picbtnNotes As System.Windows.Forms.Button
    Friend WithEvents cmbContactsSortOrder As System.Windows.Forms.ComboBox
    Friend WithEvents lblFieldDivider As System.Windows.Forms.Label
    Friend WithEvents picbtnActivitySeries As System.Windows.Forms.Button
    Friend WithEvents UiChkIconActivitySeries As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents picbtnProject As System.Windows.Forms.Button
    Friend WithEvents UiChkIconProjectTotals As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents UiCboDisplayParent As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents UiTab1 As Janus.Windows.UI.Tab.UITab
    Friend WithEvents UiTabPage1 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage2 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTabPage3 As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UiNumFieldLabelsLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkShowOpps As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowHistory As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectColumnsTaskList))
        Dim UiComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem9 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem51 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem12 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem13 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem14 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Me.lbAvail = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbVisible = New System.Windows.Forms.ListBox
        Me.uiBtnAdd = New Janus.Windows.EditControls.UIButton
        Me.uiBtnRemove = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveUp = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoveDown = New Janus.Windows.EditControls.UIButton
        Me.uiBtnOK = New Janus.Windows.EditControls.UIButton
        Me.UiCboDisplayTableNames = New Janus.Windows.EditControls.UIComboBox
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton
        Me.UiBtnAppearance = New Janus.Windows.EditControls.UIButton
        Me.pnlLists = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkShowHistory = New System.Windows.Forms.CheckBox
        Me.chkShowOpps = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.chkShowContact = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.chkShowGroup = New System.Windows.Forms.CheckBox
        Me.chkShowParent = New System.Windows.Forms.CheckBox
        Me.chkShowCompany = New System.Windows.Forms.CheckBox
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.UiCboDisplayParent = New Janus.Windows.EditControls.UIComboBox
        Me.UiBtnColumnSets = New Janus.Windows.EditControls.UIButton
        Me.uiBtnMoreOptions = New Janus.Windows.EditControls.UIButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbContactsDisplay = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.cmbContactsSortOrder = New System.Windows.Forms.ComboBox
        Me.pnlOptions = New System.Windows.Forms.Panel
        Me.UiTab1 = New Janus.Windows.UI.Tab.UITab
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
        Me.UiChkIconTypes = New Janus.Windows.EditControls.UICheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.UiChkIconSecondary = New Janus.Windows.EditControls.UICheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.UiChkIconInvitations = New Janus.Windows.EditControls.UICheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.picbtnCall = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.picbtnProject = New System.Windows.Forms.Button
        Me.picbtnMeeting = New System.Windows.Forms.Button
        Me.UiChkIconProjectTotals = New Janus.Windows.EditControls.UICheckBox
        Me.picbtnToDo = New System.Windows.Forms.Button
        Me.picbtnActivitySeries = New System.Windows.Forms.Button
        Me.picbtnGreen = New System.Windows.Forms.Button
        Me.UiChkIconActivitySeries = New Janus.Windows.EditControls.UICheckBox
        Me.picbtnOrange = New System.Windows.Forms.Button
        Me.picbtnAlarmed = New System.Windows.Forms.Button
        Me.picbtnRed = New System.Windows.Forms.Button
        Me.picbtnRecurring = New System.Windows.Forms.Button
        Me.picbtnNotes = New System.Windows.Forms.Button
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage
        Me.UiNumFieldLabelsLength = New System.Windows.Forms.NumericUpDown
        Me.UiCboFieldDivider = New Janus.Windows.EditControls.UIComboBox
        Me.lblFieldDivider = New System.Windows.Forms.Label
        Me.uichkCompressBlanksFields = New Janus.Windows.EditControls.UICheckBox
        Me.UiChkFieldLabels = New Janus.Windows.EditControls.UICheckBox
        Me.UiChkHideMyName = New Janus.Windows.EditControls.UICheckBox
        Me.UiChkEachFieldOnItsOwnLine = New Janus.Windows.EditControls.UICheckBox
        Me.UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlLists.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlOptions.SuspendLayout()
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.UiTabPage1.SuspendLayout()
        Me.UiTabPage2.SuspendLayout()
        CType(Me.UiNumFieldLabelsLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbAvail
        '
        Me.lbAvail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbAvail.Location = New System.Drawing.Point(18, 21)
        Me.lbAvail.Name = "lbAvail"
        Me.lbAvail.Size = New System.Drawing.Size(245, 264)
        Me.lbAvail.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(19, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Available Columns:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(377, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(165, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Show these columns in this order:"
        '
        'lbVisible
        '
        Me.lbVisible.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbVisible.Location = New System.Drawing.Point(390, 21)
        Me.lbVisible.Name = "lbVisible"
        Me.lbVisible.Size = New System.Drawing.Size(238, 264)
        Me.lbVisible.TabIndex = 3
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAdd.Location = New System.Drawing.Point(287, 21)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(75, 26)
        Me.uiBtnAdd.TabIndex = 25
        Me.uiBtnAdd.Text = "Add -->"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemove.Location = New System.Drawing.Point(287, 49)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(75, 26)
        Me.uiBtnRemove.TabIndex = 26
        Me.uiBtnRemove.Text = "<- Remove"
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(287, 85)
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(75, 26)
        Me.uiBtnMoveUp.TabIndex = 27
        Me.uiBtnMoveUp.Text = "Move Up"
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(287, 113)
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(75, 26)
        Me.uiBtnMoveDown.TabIndex = 28
        Me.uiBtnMoveDown.Text = "Move Down"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(419, 12)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 30
        Me.uiBtnOK.Text = "&OK"
        '
        'UiCboDisplayTableNames
        '
        Me.UiCboDisplayTableNames.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        UiComboBoxItem1.FormatStyle.Alpha = 0
        UiComboBoxItem1.IsSeparator = False
        UiComboBoxItem1.Text = "Hide Table Names"
        UiComboBoxItem1.Value = "None"
        UiComboBoxItem3.FormatStyle.Alpha = 0
        UiComboBoxItem3.IsSeparator = False
        UiComboBoxItem3.Text = "Prefix Table Names"
        UiComboBoxItem3.Value = "Prefix"
        UiComboBoxItem4.FormatStyle.Alpha = 0
        UiComboBoxItem4.IsSeparator = False
        UiComboBoxItem4.Text = "Suffix Table Names"
        UiComboBoxItem4.Value = "Suffix"
        Me.UiCboDisplayTableNames.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem3, UiComboBoxItem4})
        Me.UiCboDisplayTableNames.Location = New System.Drawing.Point(220, 16)
        Me.UiCboDisplayTableNames.Name = "UiCboDisplayTableNames"
        Me.UiCboDisplayTableNames.Size = New System.Drawing.Size(97, 20)
        Me.UiCboDisplayTableNames.TabIndex = 48
        Me.UiCboDisplayTableNames.Visible = False
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(525, 12)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 116
        Me.uiBtnCancel.Text = "Cancel"
        '
        'UiBtnAppearance
        '
        Me.UiBtnAppearance.Location = New System.Drawing.Point(309, 13)
        Me.UiBtnAppearance.Name = "UiBtnAppearance"
        Me.UiBtnAppearance.Size = New System.Drawing.Size(97, 23)
        Me.UiBtnAppearance.TabIndex = 119
        Me.UiBtnAppearance.Text = "Appearance"
        Me.UiBtnAppearance.Visible = False
        '
        'pnlLists
        '
        Me.pnlLists.Controls.Add(Me.Panel1)
        Me.pnlLists.Controls.Add(Me.lbAvail)
        Me.pnlLists.Controls.Add(Me.uiBtnMoveDown)
        Me.pnlLists.Controls.Add(Me.uiBtnMoveUp)
        Me.pnlLists.Controls.Add(Me.uiBtnRemove)
        Me.pnlLists.Controls.Add(Me.lbVisible)
        Me.pnlLists.Controls.Add(Me.Label2)
        Me.pnlLists.Controls.Add(Me.uiBtnAdd)
        Me.pnlLists.Controls.Add(Me.Label1)
        Me.pnlLists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLists.Location = New System.Drawing.Point(0, 0)
        Me.pnlLists.Name = "pnlLists"
        Me.pnlLists.Size = New System.Drawing.Size(641, 297)
        Me.pnlLists.TabIndex = 120
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.chkShowHistory)
        Me.Panel1.Controls.Add(Me.chkShowOpps)
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.chkShowContact)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.chkShowGroup)
        Me.Panel1.Controls.Add(Me.chkShowParent)
        Me.Panel1.Controls.Add(Me.chkShowCompany)
        Me.Panel1.Location = New System.Drawing.Point(271, 145)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(112, 149)
        Me.Panel1.TabIndex = 125
        '
        'chkShowHistory
        '
        Me.chkShowHistory.BackColor = System.Drawing.Color.Transparent
        Me.chkShowHistory.Location = New System.Drawing.Point(14, 116)
        Me.chkShowHistory.Name = "chkShowHistory"
        Me.chkShowHistory.Size = New System.Drawing.Size(89, 17)
        Me.chkShowHistory.TabIndex = 126
        Me.chkShowHistory.Text = "History"
        Me.chkShowHistory.UseVisualStyleBackColor = False
        '
        'chkShowOpps
        '
        Me.chkShowOpps.BackColor = System.Drawing.Color.Transparent
        Me.chkShowOpps.Location = New System.Drawing.Point(14, 99)
        Me.chkShowOpps.Name = "chkShowOpps"
        Me.chkShowOpps.Size = New System.Drawing.Size(89, 17)
        Me.chkShowOpps.TabIndex = 125
        Me.chkShowOpps.Text = "Opportunity"
        Me.chkShowOpps.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(13, 27)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(77, 17)
        Me.CheckBox1.TabIndex = 124
        Me.CheckBox1.Text = "Activities"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'chkShowContact
        '
        Me.chkShowContact.BackColor = System.Drawing.Color.Transparent
        Me.chkShowContact.Location = New System.Drawing.Point(14, 45)
        Me.chkShowContact.Name = "chkShowContact"
        Me.chkShowContact.Size = New System.Drawing.Size(77, 17)
        Me.chkShowContact.TabIndex = 120
        Me.chkShowContact.Text = "Contacts"
        Me.chkShowContact.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(23, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Show fields:"
        '
        'chkShowGroup
        '
        Me.chkShowGroup.BackColor = System.Drawing.Color.Transparent
        Me.chkShowGroup.Location = New System.Drawing.Point(14, 81)
        Me.chkShowGroup.Name = "chkShowGroup"
        Me.chkShowGroup.Size = New System.Drawing.Size(69, 17)
        Me.chkShowGroup.TabIndex = 122
        Me.chkShowGroup.Text = "Groups"
        Me.chkShowGroup.UseVisualStyleBackColor = False
        '
        'chkShowParent
        '
        Me.chkShowParent.BackColor = System.Drawing.Color.Transparent
        Me.chkShowParent.Location = New System.Drawing.Point(14, 133)
        Me.chkShowParent.Name = "chkShowParent"
        Me.chkShowParent.Size = New System.Drawing.Size(89, 17)
        Me.chkShowParent.TabIndex = 123
        Me.chkShowParent.Text = "Project"
        Me.chkShowParent.UseVisualStyleBackColor = False
        '
        'chkShowCompany
        '
        Me.chkShowCompany.BackColor = System.Drawing.Color.Transparent
        Me.chkShowCompany.Location = New System.Drawing.Point(14, 63)
        Me.chkShowCompany.Name = "chkShowCompany"
        Me.chkShowCompany.Size = New System.Drawing.Size(87, 17)
        Me.chkShowCompany.TabIndex = 121
        Me.chkShowCompany.Text = "Companies"
        Me.chkShowCompany.UseVisualStyleBackColor = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.UiCboDisplayParent)
        Me.pnlBottom.Controls.Add(Me.UiBtnColumnSets)
        Me.pnlBottom.Controls.Add(Me.UiBtnAppearance)
        Me.pnlBottom.Controls.Add(Me.UiCboDisplayTableNames)
        Me.pnlBottom.Controls.Add(Me.uiBtnMoreOptions)
        Me.pnlBottom.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottom.Controls.Add(Me.uiBtnOK)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 419)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(641, 53)
        Me.pnlBottom.TabIndex = 121
        '
        'UiCboDisplayParent
        '
        Me.UiCboDisplayParent.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.UiCboDisplayParent.Enabled = False
        UiComboBoxItem2.FormatStyle.Alpha = 0
        UiComboBoxItem2.IsSeparator = False
        UiComboBoxItem2.Text = "Hide Table Names"
        UiComboBoxItem2.Value = "None"
        UiComboBoxItem5.FormatStyle.Alpha = 0
        UiComboBoxItem5.IsSeparator = False
        UiComboBoxItem5.Text = "Prefix Table Names"
        UiComboBoxItem5.Value = "Prefix"
        UiComboBoxItem6.FormatStyle.Alpha = 0
        UiComboBoxItem6.IsSeparator = False
        UiComboBoxItem6.Text = "Suffix Table Names"
        UiComboBoxItem6.Value = "Suffix"
        Me.UiCboDisplayParent.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem2, UiComboBoxItem5, UiComboBoxItem6})
        Me.UiCboDisplayParent.Location = New System.Drawing.Point(154, 22)
        Me.UiCboDisplayParent.Name = "UiCboDisplayParent"
        Me.UiCboDisplayParent.Size = New System.Drawing.Size(130, 20)
        Me.UiCboDisplayParent.TabIndex = 126
        Me.UiCboDisplayParent.Visible = False
        '
        'UiBtnColumnSets
        '
        Me.UiBtnColumnSets.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnColumnSets.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.UiBtnColumnSets.Location = New System.Drawing.Point(121, 11)
        Me.UiBtnColumnSets.Name = "UiBtnColumnSets"
        Me.UiBtnColumnSets.Size = New System.Drawing.Size(159, 30)
        Me.UiBtnColumnSets.TabIndex = 118
        Me.UiBtnColumnSets.Text = "&Create New Column Set"
        Me.UiBtnColumnSets.Visible = False
        '
        'uiBtnMoreOptions
        '
        Me.uiBtnMoreOptions.Location = New System.Drawing.Point(18, 12)
        Me.uiBtnMoreOptions.Name = "uiBtnMoreOptions"
        Me.uiBtnMoreOptions.Size = New System.Drawing.Size(97, 30)
        Me.uiBtnMoreOptions.TabIndex = 117
        Me.uiBtnMoreOptions.Text = "More Options"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(20, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(233, 45)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Use these options to display contact names on the calendar when multiple contacts" & _
            " are attached to the activity."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(293, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(117, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Display these contacts:"
        '
        'cmbContactsDisplay
        '
        Me.cmbContactsDisplay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbContactsDisplay.FormattingEnabled = True
        Me.cmbContactsDisplay.Items.AddRange(New Object() {"Contacts and Users", "Contacts First Then Users", "Contacts Only ", "Users First Then Contacts", "Users Only "})
        Me.cmbContactsDisplay.Location = New System.Drawing.Point(414, 25)
        Me.cmbContactsDisplay.Name = "cmbContactsDisplay"
        Me.cmbContactsDisplay.Size = New System.Drawing.Size(155, 21)
        Me.cmbContactsDisplay.TabIndex = 9
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(293, 57)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(101, 13)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "Display in this order:"
        '
        'cmbContactsSortOrder
        '
        Me.cmbContactsSortOrder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbContactsSortOrder.DisplayMember = "Text"
        Me.cmbContactsSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbContactsSortOrder.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbContactsSortOrder.ItemHeight = 13
        Me.cmbContactsSortOrder.Location = New System.Drawing.Point(414, 54)
        Me.cmbContactsSortOrder.Name = "cmbContactsSortOrder"
        Me.cmbContactsSortOrder.Size = New System.Drawing.Size(155, 21)
        Me.cmbContactsSortOrder.TabIndex = 8
        Me.cmbContactsSortOrder.ValueMember = "Value"
        '
        'pnlOptions
        '
        Me.pnlOptions.Controls.Add(Me.UiTab1)
        Me.pnlOptions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlOptions.Location = New System.Drawing.Point(0, 297)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(641, 122)
        Me.pnlOptions.TabIndex = 123
        Me.pnlOptions.Visible = False
        '
        'UiTab1
        '
        Me.UiTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiTab1.BackColor = System.Drawing.Color.Transparent
        Me.UiTab1.Location = New System.Drawing.Point(18, 3)
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.Size = New System.Drawing.Size(607, 116)
        Me.UiTab1.TabIndex = 130
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage1, Me.UiTabPage2, Me.UiTabPage3})
        Me.UiTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2007
        '
        'UiTabPage1
        '
        Me.UiTabPage1.Controls.Add(Me.UiChkIconTypes)
        Me.UiTabPage1.Controls.Add(Me.Label5)
        Me.UiTabPage1.Controls.Add(Me.UiChkIconSecondary)
        Me.UiTabPage1.Controls.Add(Me.Label4)
        Me.UiTabPage1.Controls.Add(Me.UiChkIconInvitations)
        Me.UiTabPage1.Controls.Add(Me.Label3)
        Me.UiTabPage1.Controls.Add(Me.picbtnCall)
        Me.UiTabPage1.Controls.Add(Me.picbtnProject)
        Me.UiTabPage1.Controls.Add(Me.picbtnMeeting)
        Me.UiTabPage1.Controls.Add(Me.UiChkIconProjectTotals)
        Me.UiTabPage1.Controls.Add(Me.picbtnToDo)
        Me.UiTabPage1.Controls.Add(Me.picbtnActivitySeries)
        Me.UiTabPage1.Controls.Add(Me.picbtnGreen)
        Me.UiTabPage1.Controls.Add(Me.UiChkIconActivitySeries)
        Me.UiTabPage1.Controls.Add(Me.picbtnOrange)
        Me.UiTabPage1.Controls.Add(Me.picbtnAlarmed)
        Me.UiTabPage1.Controls.Add(Me.picbtnRed)
        Me.UiTabPage1.Controls.Add(Me.picbtnRecurring)
        Me.UiTabPage1.Controls.Add(Me.picbtnNotes)
        Me.UiTabPage1.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage1.Name = "UiTabPage1"
        Me.UiTabPage1.Size = New System.Drawing.Size(605, 94)
        Me.UiTabPage1.TabStop = True
        Me.UiTabPage1.Text = "Activity Icons"
        '
        'UiChkIconTypes
        '
        Me.UiChkIconTypes.AutoSize = True
        Me.UiChkIconTypes.BackColor = System.Drawing.Color.Transparent
        Me.UiChkIconTypes.Location = New System.Drawing.Point(20, 20)
        Me.UiChkIconTypes.Name = "UiChkIconTypes"
        Me.UiChkIconTypes.Size = New System.Drawing.Size(142, 17)
        Me.UiChkIconTypes.TabIndex = 0
        Me.UiChkIconTypes.Text = "Display activity type icons"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tunga", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(495, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Slower refresh"
        '
        'UiChkIconSecondary
        '
        Me.UiChkIconSecondary.AutoSize = True
        Me.UiChkIconSecondary.BackColor = System.Drawing.Color.Transparent
        Me.UiChkIconSecondary.Location = New System.Drawing.Point(20, 64)
        Me.UiChkIconSecondary.Name = "UiChkIconSecondary"
        Me.UiChkIconSecondary.Size = New System.Drawing.Size(135, 17)
        Me.UiChkIconSecondary.TabIndex = 1
        Me.UiChkIconSecondary.Text = "Display secondary icons"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tunga", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(495, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Slower refresh"
        '
        'UiChkIconInvitations
        '
        Me.UiChkIconInvitations.AutoSize = True
        Me.UiChkIconInvitations.BackColor = System.Drawing.Color.Transparent
        Me.UiChkIconInvitations.Location = New System.Drawing.Point(20, 42)
        Me.UiChkIconInvitations.Name = "UiChkIconInvitations"
        Me.UiChkIconInvitations.Size = New System.Drawing.Size(159, 17)
        Me.UiChkIconInvitations.TabIndex = 43
        Me.UiChkIconInvitations.Text = "Display invitation status icons"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tunga", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(300, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(274, 22)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "NOTE - Only 4 icons will be displayed on each activity."
        '
        'picbtnCall
        '
        Me.picbtnCall.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnCall.ImageKey = "Appointment_Call.bmp"
        Me.picbtnCall.ImageList = Me.ImageList1
        Me.picbtnCall.Location = New System.Drawing.Point(194, 17)
        Me.picbtnCall.Name = "picbtnCall"
        Me.picbtnCall.Size = New System.Drawing.Size(26, 23)
        Me.picbtnCall.TabIndex = 46
        Me.picbtnCall.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Appointment_Call.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Appointment_Meeting.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Appointment_ToDo.bmp")
        Me.ImageList1.Images.SetKeyName(3, "new.bmp")
        Me.ImageList1.Images.SetKeyName(4, "Appointment_Notes.bmp")
        Me.ImageList1.Images.SetKeyName(5, "Appointment_Recurring.bmp")
        Me.ImageList1.Images.SetKeyName(6, "Appointment_Alarmed.bmp")
        Me.ImageList1.Images.SetKeyName(7, "Appointment_isPrivate.bmp")
        Me.ImageList1.Images.SetKeyName(8, "Appointment_ActivitySeries.bmp")
        Me.ImageList1.Images.SetKeyName(9, "Appointment_ProjectTotals.bmp")
        Me.ImageList1.Images.SetKeyName(10, "Appointment_InvitationGreenCircle.bmp")
        Me.ImageList1.Images.SetKeyName(11, "Appointment_InvitationGreenRedCircle.bmp")
        Me.ImageList1.Images.SetKeyName(12, "Appointment_InvitationGreenYellowCircle.bmp")
        Me.ImageList1.Images.SetKeyName(13, "Appointment_InvitationRedCircle.bmp")
        Me.ImageList1.Images.SetKeyName(14, "Appointment_InvitationYellowCircle.bmp")
        Me.ImageList1.Images.SetKeyName(15, "Appointment_InvitationYellowRedCircle.bmp")
        '
        'picbtnProject
        '
        Me.picbtnProject.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnProject.ImageKey = "Appointment_ProjectTotals.bmp"
        Me.picbtnProject.ImageList = Me.ImageList1
        Me.picbtnProject.Location = New System.Drawing.Point(465, 39)
        Me.picbtnProject.Name = "picbtnProject"
        Me.picbtnProject.Size = New System.Drawing.Size(26, 23)
        Me.picbtnProject.TabIndex = 58
        Me.picbtnProject.UseVisualStyleBackColor = True
        '
        'picbtnMeeting
        '
        Me.picbtnMeeting.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnMeeting.ImageKey = "Appointment_Meeting.bmp"
        Me.picbtnMeeting.ImageList = Me.ImageList1
        Me.picbtnMeeting.Location = New System.Drawing.Point(219, 17)
        Me.picbtnMeeting.Name = "picbtnMeeting"
        Me.picbtnMeeting.Size = New System.Drawing.Size(26, 23)
        Me.picbtnMeeting.TabIndex = 47
        Me.picbtnMeeting.UseVisualStyleBackColor = True
        '
        'UiChkIconProjectTotals
        '
        Me.UiChkIconProjectTotals.AutoSize = True
        Me.UiChkIconProjectTotals.BackColor = System.Drawing.Color.Transparent
        Me.UiChkIconProjectTotals.Location = New System.Drawing.Point(300, 42)
        Me.UiChkIconProjectTotals.Name = "UiChkIconProjectTotals"
        Me.UiChkIconProjectTotals.Size = New System.Drawing.Size(119, 17)
        Me.UiChkIconProjectTotals.TabIndex = 57
        Me.UiChkIconProjectTotals.Text = "Display Project icons"
        '
        'picbtnToDo
        '
        Me.picbtnToDo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnToDo.ImageKey = "Appointment_ToDo.bmp"
        Me.picbtnToDo.ImageList = Me.ImageList1
        Me.picbtnToDo.Location = New System.Drawing.Point(244, 17)
        Me.picbtnToDo.Name = "picbtnToDo"
        Me.picbtnToDo.Size = New System.Drawing.Size(26, 23)
        Me.picbtnToDo.TabIndex = 48
        Me.picbtnToDo.UseVisualStyleBackColor = True
        '
        'picbtnActivitySeries
        '
        Me.picbtnActivitySeries.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnActivitySeries.ImageKey = "Appointment_ActivitySeries.bmp"
        Me.picbtnActivitySeries.ImageList = Me.ImageList1
        Me.picbtnActivitySeries.Location = New System.Drawing.Point(465, 17)
        Me.picbtnActivitySeries.Name = "picbtnActivitySeries"
        Me.picbtnActivitySeries.Size = New System.Drawing.Size(26, 23)
        Me.picbtnActivitySeries.TabIndex = 56
        Me.picbtnActivitySeries.UseVisualStyleBackColor = True
        '
        'picbtnGreen
        '
        Me.picbtnGreen.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnGreen.ImageKey = "Appointment_InvitationGreenCircle.bmp"
        Me.picbtnGreen.ImageList = Me.ImageList1
        Me.picbtnGreen.Location = New System.Drawing.Point(194, 39)
        Me.picbtnGreen.Name = "picbtnGreen"
        Me.picbtnGreen.Size = New System.Drawing.Size(26, 23)
        Me.picbtnGreen.TabIndex = 49
        Me.picbtnGreen.UseVisualStyleBackColor = True
        '
        'UiChkIconActivitySeries
        '
        Me.UiChkIconActivitySeries.AutoSize = True
        Me.UiChkIconActivitySeries.BackColor = System.Drawing.Color.Transparent
        Me.UiChkIconActivitySeries.Location = New System.Drawing.Point(300, 20)
        Me.UiChkIconActivitySeries.Name = "UiChkIconActivitySeries"
        Me.UiChkIconActivitySeries.Size = New System.Drawing.Size(152, 17)
        Me.UiChkIconActivitySeries.TabIndex = 55
        Me.UiChkIconActivitySeries.Text = "Display Activity Series icons"
        '
        'picbtnOrange
        '
        Me.picbtnOrange.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnOrange.ImageKey = "Appointment_InvitationYellowCircle.bmp"
        Me.picbtnOrange.ImageList = Me.ImageList1
        Me.picbtnOrange.Location = New System.Drawing.Point(219, 39)
        Me.picbtnOrange.Name = "picbtnOrange"
        Me.picbtnOrange.Size = New System.Drawing.Size(26, 23)
        Me.picbtnOrange.TabIndex = 50
        Me.picbtnOrange.UseVisualStyleBackColor = True
        '
        'picbtnAlarmed
        '
        Me.picbtnAlarmed.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnAlarmed.ImageKey = "Appointment_Alarmed.bmp"
        Me.picbtnAlarmed.ImageList = Me.ImageList1
        Me.picbtnAlarmed.Location = New System.Drawing.Point(244, 61)
        Me.picbtnAlarmed.Name = "picbtnAlarmed"
        Me.picbtnAlarmed.Size = New System.Drawing.Size(26, 23)
        Me.picbtnAlarmed.TabIndex = 54
        Me.picbtnAlarmed.UseVisualStyleBackColor = True
        '
        'picbtnRed
        '
        Me.picbtnRed.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnRed.ImageKey = "Appointment_InvitationRedCircle.bmp"
        Me.picbtnRed.ImageList = Me.ImageList1
        Me.picbtnRed.Location = New System.Drawing.Point(244, 39)
        Me.picbtnRed.Name = "picbtnRed"
        Me.picbtnRed.Size = New System.Drawing.Size(26, 23)
        Me.picbtnRed.TabIndex = 51
        Me.picbtnRed.UseVisualStyleBackColor = True
        '
        'picbtnRecurring
        '
        Me.picbtnRecurring.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnRecurring.ImageKey = "Appointment_Recurring.bmp"
        Me.picbtnRecurring.ImageList = Me.ImageList1
        Me.picbtnRecurring.Location = New System.Drawing.Point(219, 61)
        Me.picbtnRecurring.Name = "picbtnRecurring"
        Me.picbtnRecurring.Size = New System.Drawing.Size(26, 23)
        Me.picbtnRecurring.TabIndex = 53
        Me.picbtnRecurring.UseVisualStyleBackColor = True
        '
        'picbtnNotes
        '
        Me.picbtnNotes.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnNotes.ImageKey = "Appointment_Notes.bmp"
        Me.picbtnNotes.ImageList = Me.ImageList1
        Me.picbtnNotes.Location = New System.Drawing.Point(194, 61)
        Me.picbtnNotes.Name = "picbtnNotes"
        Me.picbtnNotes.Size = New System.Drawing.Size(26, 23)
        Me.picbtnNotes.TabIndex = 52
        Me.picbtnNotes.UseVisualStyleBackColor = True
        '
        'UiTabPage2
        '
        Me.UiTabPage2.Controls.Add(Me.UiNumFieldLabelsLength)
        Me.UiTabPage2.Controls.Add(Me.UiCboFieldDivider)
        Me.UiTabPage2.Controls.Add(Me.lblFieldDivider)
        Me.UiTabPage2.Controls.Add(Me.uichkCompressBlanksFields)
        Me.UiTabPage2.Controls.Add(Me.UiChkFieldLabels)
        Me.UiTabPage2.Controls.Add(Me.UiChkHideMyName)
        Me.UiTabPage2.Controls.Add(Me.UiChkEachFieldOnItsOwnLine)
        Me.UiTabPage2.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage2.Name = "UiTabPage2"
        Me.UiTabPage2.Size = New System.Drawing.Size(593, 94)
        Me.UiTabPage2.TabStop = True
        Me.UiTabPage2.Text = "Display Options"
        '
        'UiNumFieldLabelsLength
        '
        Me.UiNumFieldLabelsLength.Location = New System.Drawing.Point(530, 39)
        Me.UiNumFieldLabelsLength.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.UiNumFieldLabelsLength.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UiNumFieldLabelsLength.Name = "UiNumFieldLabelsLength"
        Me.UiNumFieldLabelsLength.Size = New System.Drawing.Size(37, 20)
        Me.UiNumFieldLabelsLength.TabIndex = 13
        Me.UiNumFieldLabelsLength.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'UiCboFieldDivider
        '
        Me.UiCboFieldDivider.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        UiComboBoxItem7.FormatStyle.Alpha = 0
        UiComboBoxItem7.IsSeparator = False
        UiComboBoxItem7.Text = "(none)"
        UiComboBoxItem9.FormatStyle.Alpha = 0
        UiComboBoxItem9.IsSeparator = False
        UiComboBoxItem9.Text = "|"
        UiComboBoxItem51.FormatStyle.Alpha = 0
        UiComboBoxItem51.IsSeparator = False
        UiComboBoxItem51.Text = ":"
        UiComboBoxItem12.FormatStyle.Alpha = 0
        UiComboBoxItem12.IsSeparator = False
        UiComboBoxItem12.Text = "-"
        UiComboBoxItem13.FormatStyle.Alpha = 0
        UiComboBoxItem13.IsSeparator = False
        UiComboBoxItem13.Text = "+"
        UiComboBoxItem14.FormatStyle.Alpha = 0
        UiComboBoxItem14.IsSeparator = False
        UiComboBoxItem14.Text = "="
        Me.UiCboFieldDivider.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem7, UiComboBoxItem9, UiComboBoxItem51, UiComboBoxItem12, UiComboBoxItem13, UiComboBoxItem14})
        Me.UiCboFieldDivider.Location = New System.Drawing.Point(219, 37)
        Me.UiCboFieldDivider.Name = "UiCboFieldDivider"
        Me.UiCboFieldDivider.SelectedIndex = 0
        Me.UiCboFieldDivider.Size = New System.Drawing.Size(55, 21)
        Me.UiCboFieldDivider.TabIndex = 5
        Me.UiCboFieldDivider.Text = "(none)"
        '
        'lblFieldDivider
        '
        Me.lblFieldDivider.AutoSize = True
        Me.lblFieldDivider.BackColor = System.Drawing.Color.Transparent
        Me.lblFieldDivider.Location = New System.Drawing.Point(35, 42)
        Me.lblFieldDivider.Name = "lblFieldDivider"
        Me.lblFieldDivider.Size = New System.Drawing.Size(175, 13)
        Me.lblFieldDivider.TabIndex = 12
        Me.lblFieldDivider.Text = "Seperate fields using this character:"
        '
        'uichkCompressBlanksFields
        '
        Me.uichkCompressBlanksFields.AutoSize = True
        Me.uichkCompressBlanksFields.BackColor = System.Drawing.Color.Transparent
        Me.uichkCompressBlanksFields.Location = New System.Drawing.Point(20, 64)
        Me.uichkCompressBlanksFields.Name = "uichkCompressBlanksFields"
        Me.uichkCompressBlanksFields.Size = New System.Drawing.Size(125, 17)
        Me.uichkCompressBlanksFields.TabIndex = 8
        Me.uichkCompressBlanksFields.Text = "Compress blanks lines"
        '
        'UiChkFieldLabels
        '
        Me.UiChkFieldLabels.AutoSize = True
        Me.UiChkFieldLabels.BackColor = System.Drawing.Color.Transparent
        Me.UiChkFieldLabels.Location = New System.Drawing.Point(300, 42)
        Me.UiChkFieldLabels.Name = "UiChkFieldLabels"
        Me.UiChkFieldLabels.Size = New System.Drawing.Size(216, 17)
        Me.UiChkFieldLabels.TabIndex = 4
        Me.UiChkFieldLabels.Text = "Display field labels using this many letters "
        '
        'UiChkHideMyName
        '
        Me.UiChkHideMyName.AutoSize = True
        Me.UiChkHideMyName.BackColor = System.Drawing.Color.Transparent
        Me.UiChkHideMyName.Location = New System.Drawing.Point(300, 20)
        Me.UiChkHideMyName.Name = "UiChkHideMyName"
        Me.UiChkHideMyName.Size = New System.Drawing.Size(190, 17)
        Me.UiChkHideMyName.TabIndex = 7
        Me.UiChkHideMyName.Text = "Replace MyName with ""Regarding"""
        '
        'UiChkEachFieldOnItsOwnLine
        '
        Me.UiChkEachFieldOnItsOwnLine.AutoSize = True
        Me.UiChkEachFieldOnItsOwnLine.BackColor = System.Drawing.Color.Transparent
        Me.UiChkEachFieldOnItsOwnLine.Location = New System.Drawing.Point(20, 20)
        Me.UiChkEachFieldOnItsOwnLine.Name = "UiChkEachFieldOnItsOwnLine"
        Me.UiChkEachFieldOnItsOwnLine.Size = New System.Drawing.Size(178, 17)
        Me.UiChkEachFieldOnItsOwnLine.TabIndex = 3
        Me.UiChkEachFieldOnItsOwnLine.Text = "Each field displays on its own line"
        '
        'UiTabPage3
        '
        Me.UiTabPage3.Controls.Add(Me.Label7)
        Me.UiTabPage3.Controls.Add(Me.cmbContactsDisplay)
        Me.UiTabPage3.Controls.Add(Me.Label6)
        Me.UiTabPage3.Controls.Add(Me.cmbContactsSortOrder)
        Me.UiTabPage3.Controls.Add(Me.Label21)
        Me.UiTabPage3.Location = New System.Drawing.Point(1, 21)
        Me.UiTabPage3.Name = "UiTabPage3"
        Me.UiTabPage3.Size = New System.Drawing.Size(593, 94)
        Me.UiTabPage3.TabStop = True
        Me.UiTabPage3.Text = "Show Contacts"
        '
        'frmSelectColumnsTaskList
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(641, 472)
        Me.Controls.Add(Me.pnlLists)
        Me.Controls.Add(Me.pnlOptions)
        Me.Controls.Add(Me.pnlBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectColumnsTaskList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Customize Columns"
        Me.pnlLists.ResumeLayout(False)
        Me.pnlLists.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlOptions.ResumeLayout(False)
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.UiTabPage1.ResumeLayout(False)
        Me.UiTabPage1.PerformLayout()
        Me.UiTabPage2.ResumeLayout(False)
        Me.UiTabPage2.PerformLayout()
        CType(Me.UiNumFieldLabelsLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage3.ResumeLayout(False)
        Me.UiTabPage3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbAvail As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbVisible As System.Windows.Forms.ListBox
    Friend WithEvents uiBtnAdd As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnRemove As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoveUp As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoveDown As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiCboDisplayTableNames As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnAppearance As Janus.Windows.EditControls.UIButton
End Class
