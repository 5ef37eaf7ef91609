<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAboutImpactAdmin
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container
        Dim GridEXUsers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEXViews_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAboutImpactAdmin))
        Me.GridEXUsers = New Janus.Windows.GridEX.GridEX
        Me.uiBtnAllOninRows = New System.Windows.Forms.Button
        Me.uiBtnAllOffinRow = New System.Windows.Forms.Button
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.uiNtbApply = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GridEXViews = New Janus.Windows.GridEX.GridEX
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnuFile = New Janus.Windows.UI.CommandBars.UICommand("mnuFile")
        Me.mnuExit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuExit")
        Me.mnuExit = New Janus.Windows.UI.CommandBars.UICommand("mnuExit")
        Me.mnuSelectALL = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectALL")
        Me.mnuSelectNone = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnuSelectNone1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.mnuSelectALL1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectALL")
        Me.lblAppMode = New System.Windows.Forms.Label
        Me.usrPnlMasterSwitches = New Gallanex.Common.Classes.usrPanelUrlGallanex
        CType(Me.GridEXUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GridEXViews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.usrPnlMasterSwitches.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridEXUsers
        '
        Me.GridEXUsers.AllowCardSizing = False
        Me.GridEXUsers.AllowColumnDrag = False
        Me.GridEXUsers.BackColor = System.Drawing.Color.White
        Me.GridEXUsers.BorderStyle = Janus.Windows.GridEX.BorderStyle.Solid
        Me.GridEXUsers.ColumnAutoResize = True
        GridEXUsers_DesignTimeLayout.LayoutString = resources.GetString("GridEXUsers_DesignTimeLayout.LayoutString")
        Me.GridEXUsers.DesignTimeLayout = GridEXUsers_DesignTimeLayout
        Me.GridEXUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXUsers.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXUsers.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEXUsers.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEXUsers.GroupByBoxVisible = False
        Me.GridEXUsers.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEXUsers.Location = New System.Drawing.Point(15, 41)
        Me.GridEXUsers.Name = "GridEXUsers"
        Me.GridEXUsers.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Custom
        Me.GridEXUsers.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.GridEXUsers.RecordNavigator = True
        Me.GridEXUsers.Size = New System.Drawing.Size(337, 438)
        Me.GridEXUsers.TabIndex = 124
        '
        'uiBtnAllOninRows
        '
        Me.uiBtnAllOninRows.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnAllOninRows.Location = New System.Drawing.Point(372, 456)
        Me.uiBtnAllOninRows.Name = "uiBtnAllOninRows"
        Me.uiBtnAllOninRows.Size = New System.Drawing.Size(90, 23)
        Me.uiBtnAllOninRows.TabIndex = 142
        Me.uiBtnAllOninRows.Text = "Select All"
        Me.uiBtnAllOninRows.UseVisualStyleBackColor = False
        '
        'uiBtnAllOffinRow
        '
        Me.uiBtnAllOffinRow.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnAllOffinRow.Location = New System.Drawing.Point(468, 456)
        Me.uiBtnAllOffinRow.Name = "uiBtnAllOffinRow"
        Me.uiBtnAllOffinRow.Size = New System.Drawing.Size(90, 23)
        Me.uiBtnAllOffinRow.TabIndex = 143
        Me.uiBtnAllOffinRow.Text = "Select None"
        Me.uiBtnAllOffinRow.UseVisualStyleBackColor = False
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(608, 14)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(102, 31)
        Me.uiBtnCancel.TabIndex = 125
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = False
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(392, 14)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(102, 31)
        Me.uiBtnOK.TabIndex = 156
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = False
        '
        'uiNtbApply
        '
        Me.uiNtbApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiNtbApply.BackColor = System.Drawing.SystemColors.Control
        Me.uiNtbApply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiNtbApply.Location = New System.Drawing.Point(500, 14)
        Me.uiNtbApply.Name = "uiNtbApply"
        Me.uiNtbApply.Size = New System.Drawing.Size(102, 31)
        Me.uiNtbApply.TabIndex = 161
        Me.uiNtbApply.Text = "Apply"
        Me.uiNtbApply.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel1.Controls.Add(Me.uiBtnCancel)
        Me.Panel1.Controls.Add(Me.uiNtbApply)
        Me.Panel1.Controls.Add(Me.uiBtnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 498)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(722, 57)
        Me.Panel1.TabIndex = 165
        '
        'GridEXViews
        '
        Me.GridEXViews.AllowCardSizing = False
        Me.GridEXViews.AllowColumnDrag = False
        Me.GridEXViews.BackColor = System.Drawing.Color.White
        Me.GridEXViews.BorderStyle = Janus.Windows.GridEX.BorderStyle.Solid
        Me.GridEXViews.ColumnAutoResize = True
        GridEXViews_DesignTimeLayout.LayoutString = resources.GetString("GridEXViews_DesignTimeLayout.LayoutString")
        Me.GridEXViews.DesignTimeLayout = GridEXViews_DesignTimeLayout
        Me.GridEXViews.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXViews.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXViews.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEXViews.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEXViews.GroupByBoxVisible = False
        Me.GridEXViews.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXViews.Location = New System.Drawing.Point(372, 41)
        Me.GridEXViews.Name = "GridEXViews"
        Me.GridEXViews.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Custom
        Me.GridEXViews.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.GridEXViews.Size = New System.Drawing.Size(337, 409)
        Me.GridEXViews.TabIndex = 126
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Key = "ContextMenu1"
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuFile, Me.mnuExit, Me.mnuSelectALL, Me.mnuSelectNone})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        Me.UiCommandManager1.Id = New System.Guid("c8385932-d653-4fbc-a969-68e6b566e3eb")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 555)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(722, 0)
        '
        'mnuFile
        '
        Me.mnuFile.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuExit1})
        Me.mnuFile.Key = "mnuFile"
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "File"
        '
        'mnuExit1
        '
        Me.mnuExit1.Key = "mnuExit"
        Me.mnuExit1.Name = "mnuExit1"
        '
        'mnuExit
        '
        Me.mnuExit.Key = "mnuExit"
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "Exit"
        '
        'mnuSelectALL
        '
        Me.mnuSelectALL.Key = "mnuSelectALL"
        Me.mnuSelectALL.Name = "mnuSelectALL"
        Me.mnuSelectALL.Text = "Select All"
        '
        'mnuSelectNone
        '
        Me.mnuSelectNone.Key = "mnuSelectNone"
        Me.mnuSelectNone.Name = "mnuSelectNone"
        Me.mnuSelectNone.Text = "SelectNone"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 555)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(722, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 555)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(722, 0)
        '
        'mnuSelectNone1
        '
        Me.mnuSelectNone1.Key = "mnuSelectNone"
        Me.mnuSelectNone1.Name = "mnuSelectNone1"
        '
        'mnuSelectALL1
        '
        Me.mnuSelectALL1.Key = "mnuSelectALL"
        Me.mnuSelectALL1.Name = "mnuSelectALL1"
        '
        'lblAppMode
        '
        Me.lblAppMode.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppMode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAppMode.Location = New System.Drawing.Point(387, 88)
        Me.lblAppMode.Name = "lblAppMode"
        Me.lblAppMode.Size = New System.Drawing.Size(300, 220)
        Me.lblAppMode.TabIndex = 145
        Me.lblAppMode.Text = "Label1"
        Me.lblAppMode.Visible = False
        '
        'usrPnlMasterSwitches
        '
        Me.usrPnlMasterSwitches.BackColor = System.Drawing.Color.White
        Me.usrPnlMasterSwitches.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usrPnlMasterSwitches.Controls.Add(Me.GridEXViews)
        Me.usrPnlMasterSwitches.Controls.Add(Me.lblAppMode)
        Me.usrPnlMasterSwitches.Controls.Add(Me.GridEXUsers)
        Me.usrPnlMasterSwitches.Controls.Add(Me.uiBtnAllOffinRow)
        Me.usrPnlMasterSwitches.Controls.Add(Me.uiBtnAllOninRows)
        Me.usrPnlMasterSwitches.Dock = System.Windows.Forms.DockStyle.Fill
        Me.usrPnlMasterSwitches.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.usrPnlMasterSwitches.Location = New System.Drawing.Point(0, 0)
        Me.usrPnlMasterSwitches.Margin = New System.Windows.Forms.Padding(0)
        Me.usrPnlMasterSwitches.Name = "usrPnlMasterSwitches"
        Me.usrPnlMasterSwitches.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.usrPnlMasterSwitches.PanelHelpURL = "http://vendor.example/help.aspx"
        Me.usrPnlMasterSwitches.PanelShowHelp = False
        Me.usrPnlMasterSwitches.PanelShowVideo = False
        Me.usrPnlMasterSwitches.PanelTitle = "Master Switches"
        Me.usrPnlMasterSwitches.PanelTooltip = "Use this button to open the help video"
        Me.usrPnlMasterSwitches.Size = New System.Drawing.Size(722, 498)
        Me.usrPnlMasterSwitches.TabIndex = 179
        '
        'frmAboutImpactAdmin
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(722, 555)
        Me.Controls.Add(Me.usrPnlMasterSwitches)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TopRebar1)
        Me.Controls.Add(Me.LeftRebar1)
        Me.Controls.Add(Me.RightRebar1)
        Me.Controls.Add(Me.BottomRebar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAboutImpactAdmin"
        Me.Text = "Administrator Panel"
        CType(Me.GridEXUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GridEXViews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.usrPnlMasterSwitches.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEXUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiBtnAllOffinRow As System.Windows.Forms.Button
    Friend WithEvents uiBtnAllOninRows As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiNtbApply As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents GridEXViews As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuFile As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectALL As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuSelectNone1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectALL1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents lblAppMode As System.Windows.Forms.Label
    Friend WithEvents usrPnlMasterSwitches As Gallanex.Common.Classes.usrPanelUrlGallanex
End Class
