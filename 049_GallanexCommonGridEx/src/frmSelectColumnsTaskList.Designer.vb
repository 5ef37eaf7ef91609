<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectColumnsTaskList
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlLists As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents UiBtnColumnSets As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnMoreOptions As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkShowContact As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowCompany As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowGroup As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowParent As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlOptions As System.Windows.Forms.Panel
    Friend WithEvents cmbContactsDisplay As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents uichkCompressBlanksFields As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiChkIconTypes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiChkHideMyName As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiChkIconSecondary As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiChkEachFieldOnItsOwnLine As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiCboFieldDivider As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiChkFieldLabels As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents UiChkIconInvitations As DevExpress.XtraEditors.CheckEdit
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
    Friend WithEvents UiChkIconActivitySeries As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents picbtnProject As System.Windows.Forms.Button
    Friend WithEvents UiChkIconProjectTotals As DevExpress.XtraEditors.CheckEdit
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
    Friend WithEvents CheckBox1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UiNumFieldLabelsLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkShowOpps As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowHistory As DevExpress.XtraEditors.CheckEdit

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectColumnsTaskList))
        Dim UiComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem9 As Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem10 As Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem6 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem12 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem7 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem8 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        Dim UiComboBoxItem11 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem
        UiComboBoxItem9 = New Janus.Windows.EditControls.UIComboBoxItem
        UiComboBoxItem10 = New Janus.Windows.EditControls.UIComboBoxItem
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
        Me.chkShowHistory = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowOpps = New DevExpress.XtraEditors.CheckEdit
        Me.CheckBox1 = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowContact = New DevExpress.XtraEditors.CheckEdit
        Me.Label8 = New System.Windows.Forms.Label
        Me.chkShowGroup = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowParent = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowCompany = New DevExpress.XtraEditors.CheckEdit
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
        Me.UiTabPage2 = New Janus.Windows.UI.Tab.UITabPage
        Me.UiNumFieldLabelsLength = New System.Windows.Forms.NumericUpDown
        Me.UiCboFieldDivider = New Janus.Windows.EditControls.UIComboBox
        Me.lblFieldDivider = New System.Windows.Forms.Label
        Me.uichkCompressBlanksFields = New DevExpress.XtraEditors.CheckEdit
        Me.UiChkFieldLabels = New DevExpress.XtraEditors.CheckEdit
        Me.UiChkHideMyName = New DevExpress.XtraEditors.CheckEdit
        Me.UiChkEachFieldOnItsOwnLine = New DevExpress.XtraEditors.CheckEdit
        Me.UiTabPage1 = New Janus.Windows.UI.Tab.UITabPage
        Me.UiChkIconTypes = New DevExpress.XtraEditors.CheckEdit
        Me.Label5 = New System.Windows.Forms.Label
        Me.UiChkIconSecondary = New DevExpress.XtraEditors.CheckEdit
        Me.Label4 = New System.Windows.Forms.Label
        Me.UiChkIconInvitations = New DevExpress.XtraEditors.CheckEdit
        Me.Label3 = New System.Windows.Forms.Label
        Me.picbtnCall = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.picbtnProject = New System.Windows.Forms.Button
        Me.picbtnMeeting = New System.Windows.Forms.Button
        Me.UiChkIconProjectTotals = New DevExpress.XtraEditors.CheckEdit
        Me.picbtnToDo = New System.Windows.Forms.Button
        Me.picbtnActivitySeries = New System.Windows.Forms.Button
        Me.picbtnGreen = New System.Windows.Forms.Button
        Me.UiChkIconActivitySeries = New DevExpress.XtraEditors.CheckEdit
        Me.picbtnOrange = New System.Windows.Forms.Button
        Me.picbtnAlarmed = New System.Windows.Forms.Button
        Me.picbtnRed = New System.Windows.Forms.Button
        Me.picbtnRecurring = New System.Windows.Forms.Button
        Me.picbtnNotes = New System.Windows.Forms.Button
        Me.UiTabPage3 = New Janus.Windows.UI.Tab.UITabPage
        Me.pnlLists.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.chkShowHistory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowOpps.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckBox1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowContact.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowParent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.pnlOptions.SuspendLayout()
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTab1.SuspendLayout()
        Me.UiTabPage2.SuspendLayout()
        CType(Me.UiNumFieldLabelsLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uichkCompressBlanksFields.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkFieldLabels.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkHideMyName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkEachFieldOnItsOwnLine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage1.SuspendLayout()
        CType(Me.UiChkIconTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkIconSecondary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkIconInvitations.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkIconProjectTotals.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiChkIconActivitySeries.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiTabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbAvail
        '
        Me.lbAvail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lbAvail.IntegralHeight = False
        Me.lbAvail.Location = New System.Drawing.Point(18, 21)
        Me.lbAvail.Name = "lbAvail"
        Me.lbAvail.Size = New System.Drawing.Size(245, 277)
        Me.lbAvail.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(18, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Available Columns:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(391, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(168, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Show these columns in this order:"
        '
        'lbVisible
        '
        Me.lbVisible.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbVisible.IntegralHeight = False
        Me.lbVisible.Location = New System.Drawing.Point(390, 21)
        Me.lbVisible.Name = "lbVisible"
        Me.lbVisible.Size = New System.Drawing.Size(238, 277)
        Me.lbVisible.TabIndex = 3
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnAdd.Location = New System.Drawing.Point(287, 23)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Size = New System.Drawing.Size(75, 28)
        Me.uiBtnAdd.TabIndex = 25
        Me.uiBtnAdd.Text = "Add -->"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnRemove.Location = New System.Drawing.Point(287, 53)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(75, 28)
        Me.uiBtnRemove.TabIndex = 26
        Me.uiBtnRemove.Text = "<- Remove"
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(287, 87)
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(75, 28)
        Me.uiBtnMoveUp.TabIndex = 27
        Me.uiBtnMoveUp.Text = "Move Up"
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(287, 117)
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(75, 28)
        Me.uiBtnMoveDown.TabIndex = 28
        Me.uiBtnMoveDown.Text = "Move Down"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(419, 9)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 32)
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
        UiComboBoxItem9.FormatStyle.Alpha = 0
        UiComboBoxItem9.IsSeparator = False
        UiComboBoxItem9.Text = "Prefix Table Names"
        UiComboBoxItem9.Value = "Prefix"
        UiComboBoxItem10.FormatStyle.Alpha = 0
        UiComboBoxItem10.IsSeparator = False
        UiComboBoxItem10.Text = "Suffix Table Names"
        UiComboBoxItem10.Value = "Suffix"
        Me.UiCboDisplayTableNames.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem1, UiComboBoxItem9, UiComboBoxItem10})
        Me.UiCboDisplayTableNames.Location = New System.Drawing.Point(220, 17)
        Me.UiCboDisplayTableNames.Name = "UiCboDisplayTableNames"
        Me.UiCboDisplayTableNames.Size = New System.Drawing.Size(97, 21)
        Me.UiCboDisplayTableNames.TabIndex = 48
        Me.UiCboDisplayTableNames.Visible = False
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(528, 9)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 32)
        Me.uiBtnCancel.TabIndex = 116
        Me.uiBtnCancel.Text = "Cancel"
        '
        'UiBtnAppearance
        '
        Me.UiBtnAppearance.Location = New System.Drawing.Point(309, 14)
        Me.UiBtnAppearance.Name = "UiBtnAppearance"
        Me.UiBtnAppearance.Size = New System.Drawing.Size(97, 25)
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
        Me.pnlLists.Size = New System.Drawing.Size(641, 308)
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
        Me.Panel1.Location = New System.Drawing.Point(271, 149)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(112, 154)
        Me.Panel1.TabIndex = 125
        '
        'chkShowHistory
        '
        Me.chkShowHistory.Location = New System.Drawing.Point(14, 116)
        Me.chkShowHistory.Name = "chkShowHistory"
        Me.chkShowHistory.Properties.Caption = "History"
        Me.chkShowHistory.Size = New System.Drawing.Size(89, 19)
        Me.chkShowHistory.TabIndex = 126
        '
        'chkShowOpps
        '
        Me.chkShowOpps.Location = New System.Drawing.Point(14, 98)
        Me.chkShowOpps.Name = "chkShowOpps"
        Me.chkShowOpps.Properties.Caption = "Opportunity"
        Me.chkShowOpps.Size = New System.Drawing.Size(89, 19)
        Me.chkShowOpps.TabIndex = 125
        '
        'CheckBox1
        '
        Me.CheckBox1.EditValue = True
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(13, 20)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Properties.Caption = "Activities"
        Me.CheckBox1.Size = New System.Drawing.Size(77, 19)
        Me.CheckBox1.TabIndex = 124
        '
        'chkShowContact
        '
        Me.chkShowContact.Location = New System.Drawing.Point(14, 39)
        Me.chkShowContact.Name = "chkShowContact"
        Me.chkShowContact.Properties.Caption = "Contacts"
        Me.chkShowContact.Size = New System.Drawing.Size(77, 19)
        Me.chkShowContact.TabIndex = 120
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(23, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Show fields:"
        '
        'chkShowGroup
        '
        Me.chkShowGroup.Location = New System.Drawing.Point(14, 78)
        Me.chkShowGroup.Name = "chkShowGroup"
        Me.chkShowGroup.Properties.Caption = "Groups"
        Me.chkShowGroup.Size = New System.Drawing.Size(69, 19)
        Me.chkShowGroup.TabIndex = 122
        '
        'chkShowParent
        '
        Me.chkShowParent.Location = New System.Drawing.Point(14, 134)
        Me.chkShowParent.Name = "chkShowParent"
        Me.chkShowParent.Properties.Caption = "Project"
        Me.chkShowParent.Size = New System.Drawing.Size(89, 19)
        Me.chkShowParent.TabIndex = 123
        '
        'chkShowCompany
        '
        Me.chkShowCompany.Location = New System.Drawing.Point(14, 59)
        Me.chkShowCompany.Name = "chkShowCompany"
        Me.chkShowCompany.Properties.Caption = "Companies"
        Me.chkShowCompany.Size = New System.Drawing.Size(87, 19)
        Me.chkShowCompany.TabIndex = 121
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
        Me.pnlBottom.Location = New System.Drawing.Point(0, 433)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(641, 51)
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
        UiComboBoxItem3.FormatStyle.Alpha = 0
        UiComboBoxItem3.IsSeparator = False
        UiComboBoxItem3.Text = "Prefix Table Names"
        UiComboBoxItem3.Value = "Prefix"
        UiComboBoxItem5.FormatStyle.Alpha = 0
        UiComboBoxItem5.IsSeparator = False
        UiComboBoxItem5.Text = "Suffix Table Names"
        UiComboBoxItem5.Value = "Suffix"
        Me.UiCboDisplayParent.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem2, UiComboBoxItem3, UiComboBoxItem5})
        Me.UiCboDisplayParent.Location = New System.Drawing.Point(154, 24)
        Me.UiCboDisplayParent.Name = "UiCboDisplayParent"
        Me.UiCboDisplayParent.Size = New System.Drawing.Size(130, 21)
        Me.UiCboDisplayParent.TabIndex = 126
        Me.UiCboDisplayParent.Visible = False
        '
        'UiBtnColumnSets
        '
        Me.UiBtnColumnSets.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiBtnColumnSets.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.UiBtnColumnSets.Location = New System.Drawing.Point(121, 6)
        Me.UiBtnColumnSets.Name = "UiBtnColumnSets"
        Me.UiBtnColumnSets.Size = New System.Drawing.Size(159, 32)
        Me.UiBtnColumnSets.TabIndex = 118
        Me.UiBtnColumnSets.Text = "&Create New Column Set"
        Me.UiBtnColumnSets.Visible = False
        '
        'uiBtnMoreOptions
        '
        Me.uiBtnMoreOptions.Location = New System.Drawing.Point(18, 6)
        Me.uiBtnMoreOptions.Name = "uiBtnMoreOptions"
        Me.uiBtnMoreOptions.Size = New System.Drawing.Size(97, 32)
        Me.uiBtnMoreOptions.TabIndex = 117
        Me.uiBtnMoreOptions.Text = "Less Options"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(15, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(233, 48)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Use these options to display contact names on the calendar when multiple contacts " & _
            "are attached to the activity."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(288, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Display these contacts:"
        '
        'cmbContactsDisplay
        '
        Me.cmbContactsDisplay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbContactsDisplay.FormattingEnabled = True
        Me.cmbContactsDisplay.Items.AddRange(New Object() {"Contacts and Users", "Contacts First Then Users", "Contacts Only ", "Users First Then Contacts", "Users Only "})
        Me.cmbContactsDisplay.Location = New System.Drawing.Point(409, 22)
        Me.cmbContactsDisplay.Name = "cmbContactsDisplay"
        Me.cmbContactsDisplay.Size = New System.Drawing.Size(155, 21)
        Me.cmbContactsDisplay.TabIndex = 9
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(288, 56)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(105, 13)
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
        Me.cmbContactsSortOrder.Location = New System.Drawing.Point(409, 53)
        Me.cmbContactsSortOrder.Name = "cmbContactsSortOrder"
        Me.cmbContactsSortOrder.Size = New System.Drawing.Size(155, 21)
        Me.cmbContactsSortOrder.TabIndex = 8
        Me.cmbContactsSortOrder.ValueMember = "Value"
        '
        'pnlOptions
        '
        Me.pnlOptions.Controls.Add(Me.UiTab1)
        Me.pnlOptions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlOptions.Location = New System.Drawing.Point(0, 308)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(641, 125)
        Me.pnlOptions.TabIndex = 123
        '
        'UiTab1
        '
        Me.UiTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiTab1.BackColor = System.Drawing.Color.Transparent
        Me.UiTab1.FirstTabOffset = 3
        Me.UiTab1.Location = New System.Drawing.Point(18, 3)
        Me.UiTab1.Name = "UiTab1"
        Me.UiTab1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Blue
        Me.UiTab1.Size = New System.Drawing.Size(607, 117)
        Me.UiTab1.TabIndex = 130
        Me.UiTab1.TabPages.AddRange(New Janus.Windows.UI.Tab.UITabPage() {Me.UiTabPage2, Me.UiTabPage1, Me.UiTabPage3})
        Me.UiTab1.VisualStyle = Janus.Windows.UI.Tab.TabVisualStyle.Office2003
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
        Me.UiTabPage2.Size = New System.Drawing.Size(605, 95)
        Me.UiTabPage2.TabStop = True
        Me.UiTabPage2.Text = "Text Options"
        '
        'UiNumFieldLabelsLength
        '
        Me.UiNumFieldLabelsLength.Location = New System.Drawing.Point(525, 35)
        Me.UiNumFieldLabelsLength.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.UiNumFieldLabelsLength.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UiNumFieldLabelsLength.Name = "UiNumFieldLabelsLength"
        Me.UiNumFieldLabelsLength.Size = New System.Drawing.Size(37, 21)
        Me.UiNumFieldLabelsLength.TabIndex = 13
        Me.UiNumFieldLabelsLength.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'UiCboFieldDivider
        '
        Me.UiCboFieldDivider.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        UiComboBoxItem7.FormatStyle.Alpha = 0
        UiComboBoxItem7.IsSeparator = False
        UiComboBoxItem7.Text = "(none)"
        UiComboBoxItem8.FormatStyle.Alpha = 0
        UiComboBoxItem8.IsSeparator = False
        UiComboBoxItem8.Text = "|"
        UiComboBoxItem4.FormatStyle.Alpha = 0
        UiComboBoxItem4.IsSeparator = False
        UiComboBoxItem4.Text = ":"
        UiComboBoxItem11.FormatStyle.Alpha = 0
        UiComboBoxItem11.IsSeparator = False
        UiComboBoxItem11.Text = "-"
        UiComboBoxItem12.FormatStyle.Alpha = 0
        UiComboBoxItem12.IsSeparator = False
        UiComboBoxItem12.Text = "+"
        UiComboBoxItem6.FormatStyle.Alpha = 0
        UiComboBoxItem6.IsSeparator = False
        UiComboBoxItem6.Text = "="
        Me.UiCboFieldDivider.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UiComboBoxItem7, UiComboBoxItem8, UiComboBoxItem4, UiComboBoxItem11, UiComboBoxItem12, UiComboBoxItem6})
        Me.UiCboFieldDivider.Location = New System.Drawing.Point(218, 35)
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
        Me.lblFieldDivider.Location = New System.Drawing.Point(36, 40)
        Me.lblFieldDivider.Name = "lblFieldDivider"
        Me.lblFieldDivider.Size = New System.Drawing.Size(180, 13)
        Me.lblFieldDivider.TabIndex = 12
        Me.lblFieldDivider.Text = "Seperate fields using this character:"
        '
        'uichkCompressBlanksFields
        '
        Me.uichkCompressBlanksFields.Location = New System.Drawing.Point(15, 62)
        Me.uichkCompressBlanksFields.Name = "uichkCompressBlanksFields"
        Me.uichkCompressBlanksFields.Properties.Caption = "Compress blanks lines"
        Me.uichkCompressBlanksFields.Size = New System.Drawing.Size(125, 19)
        Me.uichkCompressBlanksFields.TabIndex = 8
        '
        'UiChkFieldLabels
        '
        Me.UiChkFieldLabels.Location = New System.Drawing.Point(295, 38)
        Me.UiChkFieldLabels.Name = "UiChkFieldLabels"
        Me.UiChkFieldLabels.Properties.Caption = "Display field labels using this many letters "
        Me.UiChkFieldLabels.Size = New System.Drawing.Size(216, 19)
        Me.UiChkFieldLabels.TabIndex = 4
        '
        'UiChkHideMyName
        '
        Me.UiChkHideMyName.Location = New System.Drawing.Point(295, 15)
        Me.UiChkHideMyName.Name = "UiChkHideMyName"
        Me.UiChkHideMyName.Properties.Caption = "Replace MyName with ""Regarding"""
        Me.UiChkHideMyName.Size = New System.Drawing.Size(190, 19)
        Me.UiChkHideMyName.TabIndex = 7
        '
        'UiChkEachFieldOnItsOwnLine
        '
        Me.UiChkEachFieldOnItsOwnLine.Location = New System.Drawing.Point(15, 15)
        Me.UiChkEachFieldOnItsOwnLine.Name = "UiChkEachFieldOnItsOwnLine"
        Me.UiChkEachFieldOnItsOwnLine.Properties.Caption = "Each field displays on its own line"
        Me.UiChkEachFieldOnItsOwnLine.Size = New System.Drawing.Size(178, 19)
        Me.UiChkEachFieldOnItsOwnLine.TabIndex = 3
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
        Me.UiTabPage1.Size = New System.Drawing.Size(605, 95)
        Me.UiTabPage1.TabStop = True
        Me.UiTabPage1.Text = "Activity Icons"
        '
        'UiChkIconTypes
        '
        Me.UiChkIconTypes.Location = New System.Drawing.Point(15, 15)
        Me.UiChkIconTypes.Name = "UiChkIconTypes"
        Me.UiChkIconTypes.Properties.Caption = "Display activity type icons"
        Me.UiChkIconTypes.Size = New System.Drawing.Size(142, 19)
        Me.UiChkIconTypes.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tunga", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(490, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 14)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Slower refresh"
        '
        'UiChkIconSecondary
        '
        Me.UiChkIconSecondary.Location = New System.Drawing.Point(15, 62)
        Me.UiChkIconSecondary.Name = "UiChkIconSecondary"
        Me.UiChkIconSecondary.Properties.Caption = "Display secondary icons"
        Me.UiChkIconSecondary.Size = New System.Drawing.Size(135, 19)
        Me.UiChkIconSecondary.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tunga", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(490, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 14)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Slower refresh"
        '
        'UiChkIconInvitations
        '
        Me.UiChkIconInvitations.Location = New System.Drawing.Point(15, 38)
        Me.UiChkIconInvitations.Name = "UiChkIconInvitations"
        Me.UiChkIconInvitations.Properties.Caption = "Display invitation status icons"
        Me.UiChkIconInvitations.Size = New System.Drawing.Size(159, 19)
        Me.UiChkIconInvitations.TabIndex = 43
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tunga", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(295, 63)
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
        Me.picbtnCall.Location = New System.Drawing.Point(189, 11)
        Me.picbtnCall.Name = "picbtnCall"
        Me.picbtnCall.Size = New System.Drawing.Size(26, 25)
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
        Me.picbtnProject.Location = New System.Drawing.Point(460, 35)
        Me.picbtnProject.Name = "picbtnProject"
        Me.picbtnProject.Size = New System.Drawing.Size(26, 25)
        Me.picbtnProject.TabIndex = 58
        Me.picbtnProject.UseVisualStyleBackColor = True
        '
        'picbtnMeeting
        '
        Me.picbtnMeeting.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnMeeting.ImageKey = "Appointment_Meeting.bmp"
        Me.picbtnMeeting.ImageList = Me.ImageList1
        Me.picbtnMeeting.Location = New System.Drawing.Point(214, 11)
        Me.picbtnMeeting.Name = "picbtnMeeting"
        Me.picbtnMeeting.Size = New System.Drawing.Size(26, 25)
        Me.picbtnMeeting.TabIndex = 47
        Me.picbtnMeeting.UseVisualStyleBackColor = True
        '
        'UiChkIconProjectTotals
        '
        Me.UiChkIconProjectTotals.Location = New System.Drawing.Point(295, 38)
        Me.UiChkIconProjectTotals.Name = "UiChkIconProjectTotals"
        Me.UiChkIconProjectTotals.Properties.Caption = "Display Project icons"
        Me.UiChkIconProjectTotals.Size = New System.Drawing.Size(119, 19)
        Me.UiChkIconProjectTotals.TabIndex = 57
        '
        'picbtnToDo
        '
        Me.picbtnToDo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnToDo.ImageKey = "Appointment_ToDo.bmp"
        Me.picbtnToDo.ImageList = Me.ImageList1
        Me.picbtnToDo.Location = New System.Drawing.Point(239, 11)
        Me.picbtnToDo.Name = "picbtnToDo"
        Me.picbtnToDo.Size = New System.Drawing.Size(26, 25)
        Me.picbtnToDo.TabIndex = 48
        Me.picbtnToDo.UseVisualStyleBackColor = True
        '
        'picbtnActivitySeries
        '
        Me.picbtnActivitySeries.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnActivitySeries.ImageKey = "Appointment_ActivitySeries.bmp"
        Me.picbtnActivitySeries.ImageList = Me.ImageList1
        Me.picbtnActivitySeries.Location = New System.Drawing.Point(460, 11)
        Me.picbtnActivitySeries.Name = "picbtnActivitySeries"
        Me.picbtnActivitySeries.Size = New System.Drawing.Size(26, 25)
        Me.picbtnActivitySeries.TabIndex = 56
        Me.picbtnActivitySeries.UseVisualStyleBackColor = True
        '
        'picbtnGreen
        '
        Me.picbtnGreen.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnGreen.ImageKey = "Appointment_InvitationGreenCircle.bmp"
        Me.picbtnGreen.ImageList = Me.ImageList1
        Me.picbtnGreen.Location = New System.Drawing.Point(189, 35)
        Me.picbtnGreen.Name = "picbtnGreen"
        Me.picbtnGreen.Size = New System.Drawing.Size(26, 25)
        Me.picbtnGreen.TabIndex = 49
        Me.picbtnGreen.UseVisualStyleBackColor = True
        '
        'UiChkIconActivitySeries
        '
        Me.UiChkIconActivitySeries.Location = New System.Drawing.Point(295, 15)
        Me.UiChkIconActivitySeries.Name = "UiChkIconActivitySeries"
        Me.UiChkIconActivitySeries.Properties.Caption = "Display Activity Series icons"
        Me.UiChkIconActivitySeries.Size = New System.Drawing.Size(152, 19)
        Me.UiChkIconActivitySeries.TabIndex = 55
        '
        'picbtnOrange
        '
        Me.picbtnOrange.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnOrange.ImageKey = "Appointment_InvitationYellowCircle.bmp"
        Me.picbtnOrange.ImageList = Me.ImageList1
        Me.picbtnOrange.Location = New System.Drawing.Point(214, 35)
        Me.picbtnOrange.Name = "picbtnOrange"
        Me.picbtnOrange.Size = New System.Drawing.Size(26, 25)
        Me.picbtnOrange.TabIndex = 50
        Me.picbtnOrange.UseVisualStyleBackColor = True
        '
        'picbtnAlarmed
        '
        Me.picbtnAlarmed.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnAlarmed.ImageKey = "Appointment_Alarmed.bmp"
        Me.picbtnAlarmed.ImageList = Me.ImageList1
        Me.picbtnAlarmed.Location = New System.Drawing.Point(239, 59)
        Me.picbtnAlarmed.Name = "picbtnAlarmed"
        Me.picbtnAlarmed.Size = New System.Drawing.Size(26, 24)
        Me.picbtnAlarmed.TabIndex = 54
        Me.picbtnAlarmed.UseVisualStyleBackColor = True
        '
        'picbtnRed
        '
        Me.picbtnRed.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnRed.ImageKey = "Appointment_InvitationRedCircle.bmp"
        Me.picbtnRed.ImageList = Me.ImageList1
        Me.picbtnRed.Location = New System.Drawing.Point(239, 35)
        Me.picbtnRed.Name = "picbtnRed"
        Me.picbtnRed.Size = New System.Drawing.Size(26, 25)
        Me.picbtnRed.TabIndex = 51
        Me.picbtnRed.UseVisualStyleBackColor = True
        '
        'picbtnRecurring
        '
        Me.picbtnRecurring.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnRecurring.ImageKey = "Appointment_Recurring.bmp"
        Me.picbtnRecurring.ImageList = Me.ImageList1
        Me.picbtnRecurring.Location = New System.Drawing.Point(214, 59)
        Me.picbtnRecurring.Name = "picbtnRecurring"
        Me.picbtnRecurring.Size = New System.Drawing.Size(26, 24)
        Me.picbtnRecurring.TabIndex = 53
        Me.picbtnRecurring.UseVisualStyleBackColor = True
        '
        'picbtnNotes
        '
        Me.picbtnNotes.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.picbtnNotes.ImageKey = "Appointment_Notes.bmp"
        Me.picbtnNotes.ImageList = Me.ImageList1
        Me.picbtnNotes.Location = New System.Drawing.Point(189, 59)
        Me.picbtnNotes.Name = "picbtnNotes"
        Me.picbtnNotes.Size = New System.Drawing.Size(26, 24)
        Me.picbtnNotes.TabIndex = 52
        Me.picbtnNotes.UseVisualStyleBackColor = True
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
        Me.UiTabPage3.Size = New System.Drawing.Size(605, 95)
        Me.UiTabPage3.TabStop = True
        Me.UiTabPage3.Text = "Contact Options"
        '
        'frmSelectColumnsTaskList
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(641, 484)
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
        CType(Me.chkShowHistory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowOpps.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckBox1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowContact.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowParent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlOptions.ResumeLayout(False)
        CType(Me.UiTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTab1.ResumeLayout(False)
        Me.UiTabPage2.ResumeLayout(False)
        Me.UiTabPage2.PerformLayout()
        CType(Me.UiNumFieldLabelsLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uichkCompressBlanksFields.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkFieldLabels.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkHideMyName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkEachFieldOnItsOwnLine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiTabPage1.ResumeLayout(False)
        Me.UiTabPage1.PerformLayout()
        CType(Me.UiChkIconTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkIconSecondary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkIconInvitations.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkIconProjectTotals.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiChkIconActivitySeries.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
