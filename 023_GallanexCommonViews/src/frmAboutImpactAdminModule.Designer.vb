<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutImpactAdminModule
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
        Dim GridEXUsers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpactAdminModule))
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.UiRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.mnuSelectNone = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.UiRebar2 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.mnuSelectALL = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectALL")
        Me.lblAppMode = New System.Windows.Forms.Label()
        Me.UiRebar3 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.mnuSelectALL1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectALL")
        Me.mnuExit = New Janus.Windows.UI.CommandBars.UICommand("mnuExit")
        Me.mnuSelectNone1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.mnuExit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuExit")
        Me.mnuFile = New Janus.Windows.UI.CommandBars.UICommand("mnuFile")
        Me.GridEXUsers = New Janus.Windows.GridEX.GridEX()
        Me.uiNtbApply = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnCancel = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.uiBtnOK = New Gallanex.Common.UI.ImpactControls.iButton()
        Me.usrPnlMasterSwitches = New Gallanex.Common.Classes.usrPanelUrlGallanex()
        Me.UiRebar4 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.pnlBottonMaster.SuspendLayout()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiRebar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiRebar3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEXUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.usrPnlMasterSwitches.SuspendLayout()
        CType(Me.UiRebar4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottonMaster.Controls.Add(Me.uiNtbApply)
        Me.pnlBottonMaster.Controls.Add(Me.uiBtnOK)
        Me.pnlBottonMaster.Location = New System.Drawing.Point(0, 503)
        Me.pnlBottonMaster.Size = New System.Drawing.Size(552, 65)
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Key = "ContextMenu1"
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("c8385932-d653-4fbc-a969-68e6b566e3eb")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(552, 0)
        '
        'UiRebar1
        '
        Me.UiRebar1.CommandManager = Me.UiCommandManager1
        Me.UiRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UiRebar1.Location = New System.Drawing.Point(0, 0)
        Me.UiRebar1.Name = "UiRebar1"
        Me.UiRebar1.Size = New System.Drawing.Size(0, 568)
        '
        'mnuSelectNone
        '
        Me.mnuSelectNone.Key = "mnuSelectNone"
        Me.mnuSelectNone.Name = "mnuSelectNone"
        Me.mnuSelectNone.Text = "SelectNone"
        '
        'UiRebar2
        '
        Me.UiRebar2.CommandManager = Me.UiCommandManager1
        Me.UiRebar2.Dock = System.Windows.Forms.DockStyle.Right
        Me.UiRebar2.Location = New System.Drawing.Point(552, 0)
        Me.UiRebar2.Name = "UiRebar2"
        Me.UiRebar2.Size = New System.Drawing.Size(0, 568)
        '
        'mnuSelectALL
        '
        Me.mnuSelectALL.Key = "mnuSelectALL"
        Me.mnuSelectALL.Name = "mnuSelectALL"
        Me.mnuSelectALL.Text = "Select All"
        '
        'lblAppMode
        '
        Me.lblAppMode.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppMode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAppMode.Location = New System.Drawing.Point(11, 433)
        Me.lblAppMode.Name = "lblAppMode"
        Me.lblAppMode.Size = New System.Drawing.Size(341, 85)
        Me.lblAppMode.TabIndex = 145
        Me.lblAppMode.Text = "Label1"
        Me.lblAppMode.Visible = False
        '
        'UiRebar3
        '
        Me.UiRebar3.CommandManager = Me.UiCommandManager1
        Me.UiRebar3.Dock = System.Windows.Forms.DockStyle.Top
        Me.UiRebar3.Location = New System.Drawing.Point(0, 0)
        Me.UiRebar3.Name = "UiRebar3"
        Me.UiRebar3.Size = New System.Drawing.Size(552, 0)
        '
        'mnuSelectALL1
        '
        Me.mnuSelectALL1.Key = "mnuSelectALL"
        Me.mnuSelectALL1.Name = "mnuSelectALL1"
        '
        'mnuExit
        '
        Me.mnuExit.Key = "mnuExit"
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "Exit"
        '
        'mnuSelectNone1
        '
        Me.mnuSelectNone1.Key = "mnuSelectNone"
        Me.mnuSelectNone1.Name = "mnuSelectNone1"
        '
        'mnuExit1
        '
        Me.mnuExit1.Key = "mnuExit"
        Me.mnuExit1.Name = "mnuExit1"
        '
        'mnuFile
        '
        Me.mnuFile.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuExit1})
        Me.mnuFile.Key = "mnuFile"
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "File"
        '
        'GridEXUsers
        '
        Me.GridEXUsers.AllowCardSizing = False
        Me.GridEXUsers.AllowColumnDrag = False
        Me.GridEXUsers.BackColor = System.Drawing.Color.White
        Me.GridEXUsers.BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
        Me.GridEXUsers.ColumnAutoResize = True
        GridEXUsers_DesignTimeLayout.LayoutString = resources.GetString("GridEXUsers_DesignTimeLayout.LayoutString")
        Me.GridEXUsers.DesignTimeLayout = GridEXUsers_DesignTimeLayout
        Me.GridEXUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXUsers.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXUsers.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEXUsers.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEXUsers.GroupByBoxVisible = False
        Me.GridEXUsers.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXUsers.Location = New System.Drawing.Point(15, 41)
        Me.GridEXUsers.Name = "GridEXUsers"
        Me.GridEXUsers.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEXUsers.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.GridEXUsers.Size = New System.Drawing.Size(524, 377)
        Me.GridEXUsers.TabIndex = 124
        '
        'uiNtbApply
        '
        Me.uiNtbApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiNtbApply.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiNtbApply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiNtbApply.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiNtbApply.Location = New System.Drawing.Point(274, 17)
        Me.uiNtbApply.Name = "uiNtbApply"
        Me.uiNtbApply.Size = New System.Drawing.Size(130, 36)
        Me.uiNtbApply.TabIndex = 161
        Me.uiNtbApply.Text = "Apply"
        Me.uiNtbApply.UseVisualStyleBackColor = False
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCancel.Location = New System.Drawing.Point(410, 17)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnCancel.TabIndex = 125
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = False
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnOK.Location = New System.Drawing.Point(138, 17)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(130, 36)
        Me.uiBtnOK.TabIndex = 156
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = False
        '
        'usrPnlMasterSwitches
        '
        Me.usrPnlMasterSwitches.BackColor = System.Drawing.Color.White
        Me.usrPnlMasterSwitches.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlMasterSwitches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlMasterSwitches.ColorTitleSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlMasterSwitches.ColorTitleUnSelected = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.usrPnlMasterSwitches.Controls.Add(Me.GridEXUsers)
        Me.usrPnlMasterSwitches.Controls.Add(Me.lblAppMode)
        Me.usrPnlMasterSwitches.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrPnlMasterSwitches.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlMasterSwitches.Location = New System.Drawing.Point(0, 0)
        Me.usrPnlMasterSwitches.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlMasterSwitches.Name = "usrPnlMasterSwitches"
        Me.usrPnlMasterSwitches.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlMasterSwitches.PanelHelpURL = "https://www.vendor.example/help.aspx"
        Me.usrPnlMasterSwitches.PanelHotTrack = False
        Me.usrPnlMasterSwitches.PanelShowHelp = False
        Me.usrPnlMasterSwitches.PanelShowVideo = False
        Me.usrPnlMasterSwitches.PanelTitle = "Master Switches"
        Me.usrPnlMasterSwitches.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlMasterSwitches.Size = New System.Drawing.Size(552, 568)
        Me.usrPnlMasterSwitches.TabIndex = 185
        '
        'UiRebar4
        '
        Me.UiRebar4.CommandManager = Me.UiCommandManager1
        Me.UiRebar4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UiRebar4.Location = New System.Drawing.Point(0, 568)
        Me.UiRebar4.Name = "UiRebar4"
        Me.UiRebar4.Size = New System.Drawing.Size(552, 0)
        '
        'frmAboutImpactAdminModule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(552, 568)
        Me.Controls.Add(Me.UiRebar1)
        Me.Controls.Add(Me.UiRebar2)
        Me.Controls.Add(Me.usrPnlMasterSwitches)
        Me.Controls.Add(Me.UiRebar3)
        Me.Controls.Add(Me.UiRebar4)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "frmAboutImpactAdminModule"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Impact Admin Modules"
        Me.Controls.SetChildIndex(Me.TopRebar1, 0)
        Me.Controls.SetChildIndex(Me.UiRebar4, 0)
        Me.Controls.SetChildIndex(Me.UiRebar3, 0)
        Me.Controls.SetChildIndex(Me.usrPnlMasterSwitches, 0)
        Me.Controls.SetChildIndex(Me.UiRebar2, 0)
        Me.Controls.SetChildIndex(Me.UiRebar1, 0)
        Me.Controls.SetChildIndex(Me.pnlBottonMaster, 0)
        Me.pnlBottonMaster.ResumeLayout(False)
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiRebar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiRebar3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEXUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.usrPnlMasterSwitches.ResumeLayout(False)
        CType(Me.UiRebar4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiRebar2 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents usrPnlMasterSwitches As Gallanex.Common.Classes.usrPanelUrlGallanex
    Friend WithEvents lblAppMode As System.Windows.Forms.Label
    Friend WithEvents GridEXUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiRebar3 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents uiBtnCancel As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiNtbApply As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents uiBtnOK As Gallanex.Common.UI.ImpactControls.iButton
    Friend WithEvents UiRebar4 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuSelectNone As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectALL As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectALL1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFile As Janus.Windows.UI.CommandBars.UICommand
End Class
