Imports Gallanex.Common.Utilities
Imports Act.Framework.ComponentModel.Core
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Views.UI
Imports Gallanex.Common.Reporting.UI
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.UI
Imports DevExpress.XtraGauges.Core.Model
Imports Gallanex.Common.Classes
Imports Janus.Data
Imports Act.Shared.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSeriesBuilder
    Inherits Classes.CustomControls.FormGallanex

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
        Dim GridEX_AvailUsers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSeriesBuilder))
        Me.GridEX_AvailUsers = New Janus.Windows.GridEX.GridEX
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnuSelectAll = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectAll")
        Me.mnuSelectNone = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.mnuSelectTeams = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectTeams")
        Me.mnuSelectorRefresh = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectorRefresh")
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuSelectAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectAll")
        Me.mnuSelectNone1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.mnuSelectTeams1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectTeams")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSelectorRefresh1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectorRefresh")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.cboDateUseTypes = New System.Windows.Forms.ComboBox
        Me.lstSeriesName = New System.Windows.Forms.ListBox
        CType(Me.GridEX_AvailUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridEX_AvailUsers
        '
        Me.GridEX_AvailUsers.BackColor = System.Drawing.Color.White
        Me.GridEX_AvailUsers.BorderStyle = Janus.Windows.GridEX.BorderStyle.Flat
        Me.GridEX_AvailUsers.ColumnAutoResize = True
        Me.GridEX_AvailUsers.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_AvailUsers_DesignTimeLayout.LayoutString = resources.GetString("GridEX_AvailUsers_DesignTimeLayout.LayoutString")
        Me.GridEX_AvailUsers.DesignTimeLayout = GridEX_AvailUsers_DesignTimeLayout
        Me.GridEX_AvailUsers.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_AvailUsers.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_AvailUsers.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_AvailUsers.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_AvailUsers.GroupByBoxVisible = False
        Me.GridEX_AvailUsers.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_AvailUsers.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridEX_AvailUsers.Location = New System.Drawing.Point(10, 140)
        Me.GridEX_AvailUsers.Name = "GridEX_AvailUsers"
        Me.GridEX_AvailUsers.OfficeCustomColor = System.Drawing.Color.White
        Me.GridEX_AvailUsers.RowFormatStyle.ForeColor = System.Drawing.Color.Black
        Me.GridEX_AvailUsers.SelectedFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.GridEX_AvailUsers.SelectedInactiveFormatStyle.ForeColor = System.Drawing.Color.Empty
        Me.GridEX_AvailUsers.Size = New System.Drawing.Size(267, 144)
        Me.GridEX_AvailUsers.TabIndex = 0
        '
        'pnlBottonMaster
        '
        Me.pnlBottonMaster.Visible = False
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnCancel.Location = New System.Drawing.Point(176, 338)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnCancel.TabIndex = 190
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(54, 338)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 189
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Help.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Navigation_Up.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Navigation_Down.bmp")
        Me.ImageList1.Images.SetKeyName(3, "imgChart.png")
        Me.ImageList1.Images.SetKeyName(4, "imgListView.png")
        Me.ImageList1.Images.SetKeyName(5, "imgPivotTable.png")
        Me.ImageList1.Images.SetKeyName(6, "imgGauge.png")
        Me.ImageList1.Images.SetKeyName(7, "img3by2.png")
        Me.ImageList1.Images.SetKeyName(8, "Refresh.bmp")
        Me.ImageList1.Images.SetKeyName(9, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(10, "OpenFolder.bmp")
        Me.ImageList1.Images.SetKeyName(11, "imgPivotTableColumns.png")
        Me.ImageList1.Images.SetKeyName(12, "imgPivotTableRows.png")
        Me.ImageList1.Images.SetKeyName(13, "imgPivotTableValues.png")
        Me.ImageList1.Images.SetKeyName(14, "Users.bmp")
        Me.ImageList1.Images.SetKeyName(15, "ACT_Users.png")
        Me.ImageList1.Images.SetKeyName(16, "FilterCalendar.ico")
        Me.ImageList1.Images.SetKeyName(17, "sql_join_right_exclude.png")
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectAll, Me.mnuSelectNone, Me.mnuSelectTeams, Me.mnuSelectorRefresh})
        Me.UiCommandManager1.CommandsStateStyles.FormatStyle.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("fe59696a-1587-4507-ac3f-815b9294f84f")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.UiCommandManager1.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Key = "mnuSelectAll"
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.Text = "Select All"
        '
        'mnuSelectNone
        '
        Me.mnuSelectNone.Key = "mnuSelectNone"
        Me.mnuSelectNone.Name = "mnuSelectNone"
        Me.mnuSelectNone.Text = "Select None"
        '
        'mnuSelectTeams
        '
        Me.mnuSelectTeams.Image = CType(resources.GetObject("mnuSelectTeams.Image"), System.Drawing.Image)
        Me.mnuSelectTeams.Key = "mnuSelectTeams"
        Me.mnuSelectTeams.Name = "mnuSelectTeams"
        Me.mnuSelectTeams.Text = "Select Teams"
        '
        'mnuSelectorRefresh
        '
        Me.mnuSelectorRefresh.Key = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh.Name = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh.Text = "Refresh"
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectAll1, Me.mnuSelectNone1, Me.mnuSelectTeams1, Me.Separator1, Me.mnuSelectorRefresh1})
        Me.UiContextMenu1.Key = "ContextMenu1"
        '
        'mnuSelectAll1
        '
        Me.mnuSelectAll1.Key = "mnuSelectAll"
        Me.mnuSelectAll1.Name = "mnuSelectAll1"
        '
        'mnuSelectNone1
        '
        Me.mnuSelectNone1.Key = "mnuSelectNone"
        Me.mnuSelectNone1.Name = "mnuSelectNone1"
        '
        'mnuSelectTeams1
        '
        Me.mnuSelectTeams1.Key = "mnuSelectTeams"
        Me.mnuSelectTeams1.Name = "mnuSelectTeams1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuSelectorRefresh1
        '
        Me.mnuSelectorRefresh1.Key = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh1.Name = "mnuSelectorRefresh1"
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
        Me.TopRebar1.Size = New System.Drawing.Size(288, 0)
        '
        'cboDateUseTypes
        '
        Me.cboDateUseTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDateUseTypes.BackColor = System.Drawing.SystemColors.Window
        Me.cboDateUseTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDateUseTypes.FormattingEnabled = True
        Me.cboDateUseTypes.Items.AddRange(New Object() {"Display active and non-active", "Display only active users"})
        Me.cboDateUseTypes.Location = New System.Drawing.Point(10, 290)
        Me.cboDateUseTypes.Name = "cboDateUseTypes"
        Me.cboDateUseTypes.Size = New System.Drawing.Size(263, 21)
        Me.cboDateUseTypes.TabIndex = 187
        '
        'lstSeriesName
        '
        Me.lstSeriesName.FormattingEnabled = True
        Me.lstSeriesName.Location = New System.Drawing.Point(10, 17)
        Me.lstSeriesName.Name = "lstSeriesName"
        Me.lstSeriesName.Size = New System.Drawing.Size(267, 108)
        Me.lstSeriesName.TabIndex = 192
        '
        'frmSeriesBuilder
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(288, 380)
        Me.Controls.Add(Me.lstSeriesName)
        Me.Controls.Add(Me.GridEX_AvailUsers)
        Me.Controls.Add(Me.uiBtnCancel)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.cboDateUseTypes)
        Me.Controls.Add(Me.TopRebar1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSeriesBuilder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Series"
        CType(Me.GridEX_AvailUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEX_AvailUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuSelectAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectTeams As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectorRefresh As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuSelectAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectTeams1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectorRefresh1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cboDateUseTypes As System.Windows.Forms.ComboBox
    Friend WithEvents lstSeriesName As System.Windows.Forms.ListBox
End Class
