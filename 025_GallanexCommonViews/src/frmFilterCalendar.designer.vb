<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilterCalendar
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents usrPnlMasterSwitches As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex1 As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents UsrPanelUrlGallanex2 As Gallanex.Common.Classes.usrPanelUrlGallanex

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents txtValue2 As System.Windows.Forms.TextBox
    Friend WithEvents cboOperator As System.Windows.Forms.ComboBox
    Friend WithEvents uiBtnOK As Janus.Windows.EditControls.UIButton
    Friend WithEvents uiBtnRemove As Janus.Windows.EditControls.UIButton
    Friend WithEvents cboColumn0 As System.Windows.Forms.ComboBox
    Friend WithEvents txtValue1 As System.Windows.Forms.TextBox
    Friend WithEvents lblCVPCOlumn As System.Windows.Forms.Label
    Friend WithEvents lblOperator As System.Windows.Forms.Label
    Friend WithEvents lvlValue As System.Windows.Forms.Label
    Friend WithEvents lblValue2 As System.Windows.Forms.Label
    Friend WithEvents uiBtnCancel As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents ContextMenuPopup As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents MnuSelectAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents MnuSelectAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uiCboCompanies As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents UiRadioBtnAll As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents UiRadioBtnGroup As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents UiRadioBtnCompany As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents UiRadioBtnContact As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents uiCboGroups As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents uiMCboContacts As Janus.Windows.GridEX.EditControls.MultiColumnCombo
    Friend WithEvents UiBtnSaveFilter As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiBtnDeleteFilter As Janus.Windows.EditControls.UIButton
    Friend WithEvents chkShowFilterPanel As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GridEX_SavedFilters As Janus.Windows.GridEX.GridEX
    Friend WithEvents Label2 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim uiMCboContacts_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilterCalendar))
        Dim GridEX_SavedFilters_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.txtValue1 = New System.Windows.Forms.TextBox
        Me.txtValue2 = New System.Windows.Forms.TextBox
        Me.cboOperator = New System.Windows.Forms.ComboBox
        Me.cboColumn0 = New System.Windows.Forms.ComboBox
        Me.lblOperator = New System.Windows.Forms.Label
        Me.lvlValue = New System.Windows.Forms.Label
        Me.lblValue2 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.uiBtnRemove = New Janus.Windows.EditControls.UIButton
        Me.uiBtnOK = New Janus.Windows.EditControls.UIButton
        Me.uiBtnCancel = New Janus.Windows.EditControls.UIButton
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.MnuSelectAll = New Janus.Windows.UI.CommandBars.UICommand("MnuSelectAll")
        Me.mnuSelectNone = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.ContextMenuPopup = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.MnuSelectAll1 = New Janus.Windows.UI.CommandBars.UICommand("MnuSelectAll")
        Me.mnuSelectNone1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiRadioBtnAll = New Janus.Windows.EditControls.UIRadioButton
        Me.uiCboGroups = New Janus.Windows.EditControls.UIComboBox
        Me.UiRadioBtnGroup = New Janus.Windows.EditControls.UIRadioButton
        Me.UiRadioBtnCompany = New Janus.Windows.EditControls.UIRadioButton
        Me.UiRadioBtnContact = New Janus.Windows.EditControls.UIRadioButton
        Me.uiCboCompanies = New Janus.Windows.EditControls.UIComboBox
        Me.uiMCboContacts = New Janus.Windows.GridEX.EditControls.MultiColumnCombo
        Me.UiBtnSaveFilter = New Janus.Windows.EditControls.UIButton
        Me.UiBtnDeleteFilter = New Janus.Windows.EditControls.UIButton
        Me.GridEX_SavedFilters = New Janus.Windows.GridEX.GridEX
        Me.chkShowFilterPanel = New DevExpress.XtraEditors.CheckEdit
        Me.usrPnlMasterSwitches = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex1 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.UsrPanelUrlGallanex2 = New Gallanex.Common.Classes.usrPanelUrlGallanex
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuPopup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiMCboContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX_SavedFilters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowFilterPanel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.usrPnlMasterSwitches.SuspendLayout()
        Me.UsrPanelUrlGallanex1.SuspendLayout()
        Me.UsrPanelUrlGallanex2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtValue1
        '
        Me.txtValue1.Location = New System.Drawing.Point(342, 53)
        Me.txtValue1.Name = "txtValue1"
        Me.txtValue1.Size = New System.Drawing.Size(103, 21)
        Me.txtValue1.TabIndex = 2
        '
        'txtValue2
        '
        Me.txtValue2.Location = New System.Drawing.Point(453, 53)
        Me.txtValue2.Name = "txtValue2"
        Me.txtValue2.Size = New System.Drawing.Size(124, 21)
        Me.txtValue2.TabIndex = 3
        '
        'cboOperator
        '
        Me.cboOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOperator.Location = New System.Drawing.Point(199, 53)
        Me.cboOperator.Name = "cboOperator"
        Me.cboOperator.Size = New System.Drawing.Size(137, 23)
        Me.cboOperator.TabIndex = 1
        '
        'cboColumn0
        '
        Me.cboColumn0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColumn0.Location = New System.Drawing.Point(26, 53)
        Me.cboColumn0.Name = "cboColumn0"
        Me.cboColumn0.Size = New System.Drawing.Size(167, 23)
        Me.cboColumn0.TabIndex = 0
        '
        'lblOperator
        '
        Me.lblOperator.AutoSize = True
        Me.lblOperator.Location = New System.Drawing.Point(199, 37)
        Me.lblOperator.Name = "lblOperator"
        Me.lblOperator.Size = New System.Drawing.Size(58, 15)
        Me.lblOperator.TabIndex = 26
        Me.lblOperator.Text = "Operator:"
        '
        'lvlValue
        '
        Me.lvlValue.AutoSize = True
        Me.lvlValue.Location = New System.Drawing.Point(336, 37)
        Me.lvlValue.Name = "lvlValue"
        Me.lvlValue.Size = New System.Drawing.Size(41, 15)
        Me.lvlValue.TabIndex = 27
        Me.lvlValue.Text = "Value:"
        '
        'lblValue2
        '
        Me.lblValue2.AutoSize = True
        Me.lblValue2.Location = New System.Drawing.Point(453, 37)
        Me.lblValue2.Name = "lblValue2"
        Me.lblValue2.Size = New System.Drawing.Size(51, 15)
        Me.lblValue2.TabIndex = 28
        Me.lblValue2.Text = "Value 2:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 15)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Field:"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.Location = New System.Drawing.Point(15, 99)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnRemove.TabIndex = 2
        Me.uiBtnRemove.Text = "Turn Off"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(15, 19)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 0
        Me.uiBtnOK.Text = "&OK"
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(15, 53)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 1
        Me.uiBtnCancel.Text = "Cancel"
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.MnuSelectAll, Me.mnuSelectNone})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.ContextMenuPopup})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("eb8fcec5-42e5-497a-a7c5-ae18f555b462")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 296)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(554, 0)
        '
        'MnuSelectAll
        '
        Me.MnuSelectAll.Key = "MnuSelectAll"
        Me.MnuSelectAll.Name = "MnuSelectAll"
        Me.MnuSelectAll.Text = "Select All"
        '
        'mnuSelectNone
        '
        Me.mnuSelectNone.Key = "mnuSelectNone"
        Me.mnuSelectNone.Name = "mnuSelectNone"
        Me.mnuSelectNone.Text = "Select None"
        '
        'ContextMenuPopup
        '
        Me.ContextMenuPopup.CommandManager = Me.UiCommandManager1
        Me.ContextMenuPopup.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.MnuSelectAll1, Me.mnuSelectNone1})
        Me.ContextMenuPopup.Key = "ContextMenuPopup"
        '
        'MnuSelectAll1
        '
        Me.MnuSelectAll1.Key = "MnuSelectAll"
        Me.MnuSelectAll1.Name = "MnuSelectAll1"
        '
        'mnuSelectNone1
        '
        Me.mnuSelectNone1.Key = "mnuSelectNone"
        Me.mnuSelectNone1.Name = "mnuSelectNone1"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 296)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(554, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 296)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(773, 0)
        '
        'UiRadioBtnAll
        '
        Me.UiRadioBtnAll.Checked = True
        Me.UiRadioBtnAll.Location = New System.Drawing.Point(15, 40)
        Me.UiRadioBtnAll.Name = "UiRadioBtnAll"
        Me.UiRadioBtnAll.Size = New System.Drawing.Size(88, 23)
        Me.UiRadioBtnAll.TabIndex = 0
        Me.UiRadioBtnAll.TabStop = True
        Me.UiRadioBtnAll.Text = "ALL Contacts"
        '
        'uiCboGroups
        '
        Me.uiCboGroups.Enabled = False
        Me.uiCboGroups.Location = New System.Drawing.Point(137, 112)
        Me.uiCboGroups.Name = "uiCboGroups"
        Me.uiCboGroups.Size = New System.Drawing.Size(280, 21)
        Me.uiCboGroups.TabIndex = 49
        '
        'UiRadioBtnGroup
        '
        Me.UiRadioBtnGroup.Location = New System.Drawing.Point(15, 112)
        Me.UiRadioBtnGroup.Name = "UiRadioBtnGroup"
        Me.UiRadioBtnGroup.Size = New System.Drawing.Size(104, 23)
        Me.UiRadioBtnGroup.TabIndex = 3
        Me.UiRadioBtnGroup.Text = "Current Group"
        '
        'UiRadioBtnCompany
        '
        Me.UiRadioBtnCompany.Location = New System.Drawing.Point(15, 88)
        Me.UiRadioBtnCompany.Name = "UiRadioBtnCompany"
        Me.UiRadioBtnCompany.Size = New System.Drawing.Size(112, 23)
        Me.UiRadioBtnCompany.TabIndex = 2
        Me.UiRadioBtnCompany.Text = "Current Company"
        '
        'UiRadioBtnContact
        '
        Me.UiRadioBtnContact.Location = New System.Drawing.Point(15, 64)
        Me.UiRadioBtnContact.Name = "UiRadioBtnContact"
        Me.UiRadioBtnContact.Size = New System.Drawing.Size(104, 23)
        Me.UiRadioBtnContact.TabIndex = 1
        Me.UiRadioBtnContact.Text = "Current Contact"
        '
        'uiCboCompanies
        '
        Me.uiCboCompanies.Enabled = False
        Me.uiCboCompanies.Location = New System.Drawing.Point(137, 88)
        Me.uiCboCompanies.Name = "uiCboCompanies"
        Me.uiCboCompanies.Size = New System.Drawing.Size(280, 21)
        Me.uiCboCompanies.TabIndex = 5
        '
        'uiMCboContacts
        '
        uiMCboContacts_DesignTimeLayout.LayoutString = resources.GetString("uiMCboContacts_DesignTimeLayout.LayoutString")
        Me.uiMCboContacts.DesignTimeLayout = uiMCboContacts_DesignTimeLayout
        Me.uiMCboContacts.Enabled = False
        Me.uiMCboContacts.Location = New System.Drawing.Point(137, 64)
        Me.uiMCboContacts.Name = "uiMCboContacts"
        Me.uiMCboContacts.SelectedIndex = -1
        Me.uiMCboContacts.SelectedItem = Nothing
        Me.uiMCboContacts.Size = New System.Drawing.Size(280, 21)
        Me.uiMCboContacts.TabIndex = 4
        Me.uiMCboContacts.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        '
        'UiBtnSaveFilter
        '
        Me.UiBtnSaveFilter.Location = New System.Drawing.Point(477, 43)
        Me.UiBtnSaveFilter.Name = "UiBtnSaveFilter"
        Me.UiBtnSaveFilter.Size = New System.Drawing.Size(100, 30)
        Me.UiBtnSaveFilter.TabIndex = 47
        Me.UiBtnSaveFilter.Text = "Save Filter"
        '
        'UiBtnDeleteFilter
        '
        Me.UiBtnDeleteFilter.Location = New System.Drawing.Point(477, 82)
        Me.UiBtnDeleteFilter.Name = "UiBtnDeleteFilter"
        Me.UiBtnDeleteFilter.Size = New System.Drawing.Size(100, 30)
        Me.UiBtnDeleteFilter.TabIndex = 48
        Me.UiBtnDeleteFilter.Text = "Delete Filter"
        '
        'GridEX_SavedFilters
        '
        Me.GridEX_SavedFilters.ColumnAutoResize = True
        Me.GridEX_SavedFilters.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_SavedFilters_DesignTimeLayout.LayoutString = resources.GetString("GridEX_SavedFilters_DesignTimeLayout.LayoutString")
        Me.GridEX_SavedFilters.DesignTimeLayout = GridEX_SavedFilters_DesignTimeLayout
        Me.GridEX_SavedFilters.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_SavedFilters.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX_SavedFilters.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_SavedFilters.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_SavedFilters.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_SavedFilters.GroupByBoxVisible = False
        Me.GridEX_SavedFilters.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_SavedFilters.Location = New System.Drawing.Point(26, 43)
        Me.GridEX_SavedFilters.Name = "GridEX_SavedFilters"
        Me.GridEX_SavedFilters.Size = New System.Drawing.Size(435, 179)
        Me.GridEX_SavedFilters.TabIndex = 49
        Me.GridEX_SavedFilters.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'chkShowFilterPanel
        '
        Me.chkShowFilterPanel.Location = New System.Drawing.Point(477, 135)
        Me.chkShowFilterPanel.Name = "chkShowFilterPanel"
        Me.chkShowFilterPanel.Properties.Caption = "Show Panel "
        Me.chkShowFilterPanel.Size = New System.Drawing.Size(81, 19)
        Me.chkShowFilterPanel.TabIndex = 50
        '
        'usrPnlMasterSwitches
        '
        Me.usrPnlMasterSwitches.BackColor = System.Drawing.Color.White
        Me.usrPnlMasterSwitches.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlMasterSwitches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlMasterSwitches.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlMasterSwitches.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlMasterSwitches.Controls.Add(Me.uiCboGroups)
        Me.usrPnlMasterSwitches.Controls.Add(Me.UiRadioBtnAll)
        Me.usrPnlMasterSwitches.Controls.Add(Me.UiRadioBtnContact)
        Me.usrPnlMasterSwitches.Controls.Add(Me.UiRadioBtnGroup)
        Me.usrPnlMasterSwitches.Controls.Add(Me.uiCboCompanies)
        Me.usrPnlMasterSwitches.Controls.Add(Me.uiMCboContacts)
        Me.usrPnlMasterSwitches.Controls.Add(Me.UiRadioBtnCompany)
        Me.usrPnlMasterSwitches.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlMasterSwitches.Location = New System.Drawing.Point(9, 19)
        Me.usrPnlMasterSwitches.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlMasterSwitches.Name = "usrPnlMasterSwitches"
        Me.usrPnlMasterSwitches.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlMasterSwitches.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.usrPnlMasterSwitches.PanelHotTrack = False
        Me.usrPnlMasterSwitches.PanelShowHelp = False
        Me.usrPnlMasterSwitches.PanelShowVideo = False
        Me.usrPnlMasterSwitches.PanelTitle = "Static Filter:"
        Me.usrPnlMasterSwitches.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlMasterSwitches.Size = New System.Drawing.Size(598, 145)
        Me.usrPnlMasterSwitches.TabIndex = 181
        '
        'UsrPanelUrlGallanex1
        '
        Me.UsrPanelUrlGallanex1.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex1.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.txtValue2)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.cboColumn0)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.lvlValue)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.txtValue1)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.lblValue2)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.lblOperator)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.Label2)
        Me.UsrPanelUrlGallanex1.Controls.Add(Me.cboOperator)
        Me.UsrPanelUrlGallanex1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex1.Location = New System.Drawing.Point(9, 192)
        Me.UsrPanelUrlGallanex1.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex1.Name = "UsrPanelUrlGallanex1"
        Me.UsrPanelUrlGallanex1.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex1.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex1.PanelHotTrack = False
        Me.UsrPanelUrlGallanex1.PanelShowHelp = False
        Me.UsrPanelUrlGallanex1.PanelShowVideo = False
        Me.UsrPanelUrlGallanex1.PanelTitle = "Dynamic Filter:"
        Me.UsrPanelUrlGallanex1.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex1.Size = New System.Drawing.Size(598, 102)
        Me.UsrPanelUrlGallanex1.TabIndex = 182
        '
        'UsrPanelUrlGallanex2
        '
        Me.UsrPanelUrlGallanex2.BackColor = System.Drawing.Color.White
        Me.UsrPanelUrlGallanex2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrPanelUrlGallanex2.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.GridEX_SavedFilters)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.chkShowFilterPanel)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.UiBtnSaveFilter)
        Me.UsrPanelUrlGallanex2.Controls.Add(Me.UiBtnDeleteFilter)
        Me.UsrPanelUrlGallanex2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrPanelUrlGallanex2.Location = New System.Drawing.Point(9, 319)
        Me.UsrPanelUrlGallanex2.Margin = New System.Windows.Forms.Padding(0)
        Me.UsrPanelUrlGallanex2.Name = "UsrPanelUrlGallanex2"
        Me.UsrPanelUrlGallanex2.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.UsrPanelUrlGallanex2.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.UsrPanelUrlGallanex2.PanelHotTrack = False
        Me.UsrPanelUrlGallanex2.PanelShowHelp = False
        Me.UsrPanelUrlGallanex2.PanelShowVideo = False
        Me.UsrPanelUrlGallanex2.PanelTitle = "Saved Filters:"
        Me.UsrPanelUrlGallanex2.PanelTooltip = "Use this button to open the help video"
        Me.UsrPanelUrlGallanex2.Size = New System.Drawing.Size(598, 251)
        Me.UsrPanelUrlGallanex2.TabIndex = 182
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.uiBtnRemove)
        Me.Panel1.Controls.Add(Me.uiBtnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(643, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(130, 599)
        Me.Panel1.TabIndex = 183
        '
        'frmFilterCalendar
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(773, 599)
        Me.Controls.Add(Me.usrPnlMasterSwitches)
        Me.Controls.Add(Me.UsrPanelUrlGallanex1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.UsrPanelUrlGallanex2)
        Me.Controls.Add(Me.TopRebar1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFilterCalendar"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Calendar Filters"
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuPopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiMCboContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX_SavedFilters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowFilterPanel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.usrPnlMasterSwitches.ResumeLayout(False)
        Me.usrPnlMasterSwitches.PerformLayout()
        Me.UsrPanelUrlGallanex1.ResumeLayout(False)
        Me.UsrPanelUrlGallanex1.PerformLayout()
        Me.UsrPanelUrlGallanex2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
