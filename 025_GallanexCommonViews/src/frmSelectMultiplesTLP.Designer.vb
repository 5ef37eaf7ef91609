<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectMultiplesTLP
  Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  Private components As System.ComponentModel.IContainer

  Friend WithEvents GridEX_DateRange As Janus.Windows.GridEX.GridEX
  Friend WithEvents GridEX_Options As Janus.Windows.GridEX.GridEX
  Friend WithEvents GridEX_Priorities As Janus.Windows.GridEX.GridEX
  Friend WithEvents GridEX_AvailUsers As Janus.Windows.GridEX.GridEX
  Friend WithEvents GridEX_Types As Janus.Windows.GridEX.GridEX
  Friend WithEvents uiBtnClose As Janus.Windows.EditControls.UIButton
  Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
  Friend WithEvents MnuSelectAll As Janus.Windows.UI.CommandBars.UICommand
  Friend WithEvents mnuSelectNone As Janus.Windows.UI.CommandBars.UICommand
  Friend WithEvents ContextMenuPopup As Janus.Windows.UI.CommandBars.UIContextMenu
  Friend WithEvents MnuSelectAll1 As Janus.Windows.UI.CommandBars.UICommand
  Friend WithEvents mnuSelectNone1 As Janus.Windows.UI.CommandBars.UICommand
  Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
  Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
  Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
  Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim GridEX_DateRange_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectMultiplesTLP))
    Dim GridEX_Options_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Dim GridEX_Priorities_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Dim GridEX_AvailUsers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Dim GridEX_Types_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
    Me.GridEX_DateRange = New Janus.Windows.GridEX.GridEX
    Me.GridEX_Options = New Janus.Windows.GridEX.GridEX
    Me.GridEX_Priorities = New Janus.Windows.GridEX.GridEX
    Me.GridEX_AvailUsers = New Janus.Windows.GridEX.GridEX
    Me.GridEX_Types = New Janus.Windows.GridEX.GridEX
    Me.uiBtnClose = New Janus.Windows.EditControls.UIButton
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
    CType(Me.GridEX_DateRange, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridEX_Options, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridEX_Priorities, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridEX_AvailUsers, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridEX_Types, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ContextMenuPopup, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'GridEX_DateRange
    '
    Me.GridEX_DateRange.ColumnAutoResize = True
    Me.GridEX_DateRange.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
    GridEX_DateRange_DesignTimeLayout.LayoutString = resources.GetString("GridEX_DateRange_DesignTimeLayout.LayoutString")
    Me.GridEX_DateRange.DesignTimeLayout = GridEX_DateRange_DesignTimeLayout
    Me.GridEX_DateRange.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
    Me.GridEX_DateRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.GridEX_DateRange.GridLineColor = System.Drawing.SystemColors.ActiveBorder
    Me.GridEX_DateRange.GridLines = Janus.Windows.GridEX.GridLines.Vertical
    Me.GridEX_DateRange.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
    Me.GridEX_DateRange.GroupByBoxVisible = False
    Me.GridEX_DateRange.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
    Me.GridEX_DateRange.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.CurrentColumnOnly
    Me.GridEX_DateRange.Location = New System.Drawing.Point(8, 9)
    Me.GridEX_DateRange.Name = "GridEX_DateRange"
    Me.GridEX_DateRange.Size = New System.Drawing.Size(120, 284)
    Me.GridEX_DateRange.TabIndex = 10
    Me.GridEX_DateRange.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    '
    'GridEX_Options
    '
    Me.GridEX_Options.ColumnAutoResize = True
    Me.GridEX_Options.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
    GridEX_Options_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Options_DesignTimeLayout.LayoutString")
    Me.GridEX_Options.DesignTimeLayout = GridEX_Options_DesignTimeLayout
    Me.GridEX_Options.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
    Me.GridEX_Options.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.GridEX_Options.GridLineColor = System.Drawing.SystemColors.ActiveBorder
    Me.GridEX_Options.GridLines = Janus.Windows.GridEX.GridLines.Vertical
    Me.GridEX_Options.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
    Me.GridEX_Options.GroupByBoxVisible = False
    Me.GridEX_Options.Location = New System.Drawing.Point(536, 9)
    Me.GridEX_Options.Name = "GridEX_Options"
    Me.GridEX_Options.Size = New System.Drawing.Size(136, 284)
    Me.GridEX_Options.TabIndex = 9
    Me.GridEX_Options.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    '
    'GridEX_Priorities
    '
    Me.GridEX_Priorities.ColumnAutoResize = True
    Me.GridEX_Priorities.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
    GridEX_Priorities_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Priorities_DesignTimeLayout.LayoutString")
    Me.GridEX_Priorities.DesignTimeLayout = GridEX_Priorities_DesignTimeLayout
    Me.GridEX_Priorities.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
    Me.GridEX_Priorities.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.GridEX_Priorities.GridLineColor = System.Drawing.SystemColors.ActiveBorder
    Me.GridEX_Priorities.GridLines = Janus.Windows.GridEX.GridLines.Vertical
    Me.GridEX_Priorities.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
    Me.GridEX_Priorities.GroupByBoxVisible = False
    Me.GridEX_Priorities.Location = New System.Drawing.Point(264, 9)
    Me.GridEX_Priorities.Name = "GridEX_Priorities"
    Me.GridEX_Priorities.Size = New System.Drawing.Size(120, 284)
    Me.GridEX_Priorities.TabIndex = 6
    Me.GridEX_Priorities.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    '
    'GridEX_AvailUsers
    '
    Me.GridEX_AvailUsers.ColumnAutoResize = True
    Me.GridEX_AvailUsers.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
    GridEX_AvailUsers_DesignTimeLayout.LayoutString = resources.GetString("GridEX_AvailUsers_DesignTimeLayout.LayoutString")
    Me.GridEX_AvailUsers.DesignTimeLayout = GridEX_AvailUsers_DesignTimeLayout
    Me.GridEX_AvailUsers.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
    Me.GridEX_AvailUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.GridEX_AvailUsers.GridLineColor = System.Drawing.SystemColors.ActiveBorder
    Me.GridEX_AvailUsers.GridLines = Janus.Windows.GridEX.GridLines.Vertical
    Me.GridEX_AvailUsers.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
    Me.GridEX_AvailUsers.GroupByBoxVisible = False
    Me.GridEX_AvailUsers.Location = New System.Drawing.Point(392, 9)
    Me.GridEX_AvailUsers.Name = "GridEX_AvailUsers"
    Me.GridEX_AvailUsers.Size = New System.Drawing.Size(136, 284)
    Me.GridEX_AvailUsers.TabIndex = 7
    Me.GridEX_AvailUsers.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    '
    'GridEX_Types
    '
    Me.GridEX_Types.ColumnAutoResize = True
    Me.GridEX_Types.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
    GridEX_Types_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Types_DesignTimeLayout.LayoutString")
    Me.GridEX_Types.DesignTimeLayout = GridEX_Types_DesignTimeLayout
    Me.GridEX_Types.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
    Me.GridEX_Types.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.GridEX_Types.GridLineColor = System.Drawing.SystemColors.ActiveBorder
    Me.GridEX_Types.GridLines = Janus.Windows.GridEX.GridLines.Vertical
    Me.GridEX_Types.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
    Me.GridEX_Types.GroupByBoxVisible = False
    Me.GridEX_Types.Location = New System.Drawing.Point(136, 9)
    Me.GridEX_Types.Name = "GridEX_Types"
    Me.GridEX_Types.Size = New System.Drawing.Size(120, 284)
    Me.GridEX_Types.TabIndex = 8
    Me.GridEX_Types.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
    '
    'uiBtnClose
    '
    Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.uiBtnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.uiBtnClose.Location = New System.Drawing.Point(272, 310)
    Me.uiBtnClose.Name = "uiBtnClose"
    Me.uiBtnClose.Size = New System.Drawing.Size(100, 32)
    Me.uiBtnClose.TabIndex = 11
    Me.uiBtnClose.Text = "&Refresh Now"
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
    Me.TopRebar1.Size = New System.Drawing.Size(683, 0)
    '
    'frmSelectMultiplesTLP
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
    Me.ClientSize = New System.Drawing.Size(683, 362)
    Me.Controls.Add(Me.uiBtnClose)
    Me.Controls.Add(Me.GridEX_DateRange)
    Me.Controls.Add(Me.GridEX_Options)
    Me.Controls.Add(Me.GridEX_Priorities)
    Me.Controls.Add(Me.GridEX_AvailUsers)
    Me.Controls.Add(Me.GridEX_Types)
    Me.Controls.Add(Me.TopRebar1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmSelectMultiplesTLP"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Select Multiples"
    CType(Me.GridEX_DateRange, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridEX_Options, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridEX_Priorities, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridEX_AvailUsers, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridEX_Types, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ContextMenuPopup, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
End Class
