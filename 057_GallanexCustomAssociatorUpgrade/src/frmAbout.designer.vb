<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Dim GridEXAssociations_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.pnlUsrAssociator = New System.Windows.Forms.Panel
        Me.GridEXAssociations = New Janus.Windows.GridEX.GridEX
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.mnuOrder1 = New Janus.Windows.UI.CommandBars.UICommand("mnuOrder")
        Me.mnuGroupBy1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGroupBy")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuExpand1 = New Janus.Windows.UI.CommandBars.UICommand("mnuExpand")
        Me.mnuCollapse1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCollapse")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuRefresh1 = New Janus.Windows.UI.CommandBars.UICommand("mnuRefresh")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPrint1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuExport1 = New Janus.Windows.UI.CommandBars.UICommand("mnuExport")
        Me.mnuOrder = New Janus.Windows.UI.CommandBars.UICommand("mnuOrder")
        Me.mnuColumns = New Janus.Windows.UI.CommandBars.UICommand("mnuColumns")
        Me.mnuSelectLayout = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectLayout")
        Me.mnuAppearances = New Janus.Windows.UI.CommandBars.UICommand("mnuAppearances")
        Me.mnuRefresh = New Janus.Windows.UI.CommandBars.UICommand("mnuRefresh")
        Me.mnuPrint = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuSortAscending = New Janus.Windows.UI.CommandBars.UICommand("mnuSortAscending")
        Me.mnuSortDescending = New Janus.Windows.UI.CommandBars.UICommand("mnuSortDescending")
        Me.mnuColumnsBestFitAll = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsBestFitAll")
        Me.mnuColumnsAutoFit = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsAutoFit")
        Me.mnuColumnsFrozen = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsFrozen")
        Me.mnuColumnEditDetails = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnEditDetails")
        Me.mnuExpand = New Janus.Windows.UI.CommandBars.UICommand("mnuExpand")
        Me.mnuCollapse = New Janus.Windows.UI.CommandBars.UICommand("mnuCollapse")
        Me.mnuExport = New Janus.Windows.UI.CommandBars.UICommand("mnuExport")
        Me.mnuGroupBy = New Janus.Windows.UI.CommandBars.UICommand("mnuGroupBy")
        Me.ContextMenuColumns = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuSortAscending1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSortAscending")
        Me.mnuSortDescending1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSortDescending")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumnsBestFitAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsBestFitAll")
        Me.mnuColumnsAutoFit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsAutoFit")
        Me.Separator7 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumnEditDetails1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnEditDetails")
        Me.mnuColumnsFrozen1 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumnsFrozen")
        Me.Separator8 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumns2 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumns")
        Me.ContextMenuACT = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.Separator9 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuOrder2 = New Janus.Windows.UI.CommandBars.UICommand("mnuOrder")
        Me.Separator10 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuColumns3 = New Janus.Windows.UI.CommandBars.UICommand("mnuColumns")
        Me.mnuSelectLayout2 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectLayout")
        Me.Separator11 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Separator12 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuRefresh2 = New Janus.Windows.UI.CommandBars.UICommand("mnuRefresh")
        Me.mnuPrint2 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.Separator13 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.lblCount = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox
        Me.lblCompany = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.uiBtnExport = New System.Windows.Forms.Button
        Me.uiBtnClose = New System.Windows.Forms.Button
        Me.uiBtnConvert = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.dsAssociations = New System.Data.DataSet
        Me.DataTable1 = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.DataColumn6 = New System.Data.DataColumn
        Me.DataColumn7 = New System.Data.DataColumn
        Me.DataColumn8 = New System.Data.DataColumn
        Me.GridEXPrintDocument1 = New Janus.Windows.GridEX.GridEXPrintDocument
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.pnlUsrAssociator.SuspendLayout()
        CType(Me.GridEXAssociations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuACT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.dsAssociations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlUsrAssociator
        '
        Me.pnlUsrAssociator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlUsrAssociator.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlUsrAssociator.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlUsrAssociator.Controls.Add(Me.GridEXAssociations)
        Me.pnlUsrAssociator.Controls.Add(Me.LeftRebar1)
        Me.pnlUsrAssociator.Controls.Add(Me.RightRebar1)
        Me.pnlUsrAssociator.Controls.Add(Me.TopRebar1)
        Me.pnlUsrAssociator.Controls.Add(Me.BottomRebar1)
        Me.pnlUsrAssociator.Location = New System.Drawing.Point(12, 120)
        Me.pnlUsrAssociator.Name = "pnlUsrAssociator"
        Me.pnlUsrAssociator.Size = New System.Drawing.Size(979, 430)
        Me.pnlUsrAssociator.TabIndex = 121
        '
        'GridEXAssociations
        '
        Me.GridEXAssociations.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEXAssociations.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEXAssociations.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><FilterRowInfoText>En" & _
            "ter lookup text on this line, then hit the 'Enter' key</FilterRowInfoText></Loca" & _
            "lizableData>"
        Me.GridEXAssociations.ColumnAutoResize = True
        GridEXAssociations_DesignTimeLayout.LayoutString = resources.GetString("GridEXAssociations_DesignTimeLayout.LayoutString")
        Me.GridEXAssociations.DesignTimeLayout = GridEXAssociations_DesignTimeLayout
        Me.GridEXAssociations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXAssociations.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEXAssociations.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.None
        Me.GridEXAssociations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEXAssociations.GroupByBoxVisible = False
        Me.GridEXAssociations.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEXAssociations.Hierarchical = True
        Me.GridEXAssociations.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.None
        Me.GridEXAssociations.Location = New System.Drawing.Point(0, 28)
        Me.GridEXAssociations.Name = "GridEXAssociations"
        Me.GridEXAssociations.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEXAssociations.Size = New System.Drawing.Size(977, 400)
        Me.GridEXAssociations.TabIndex = 127
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 28)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 400)
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.AllowMerge = False
        Me.UiCommandManager1.AlwaysShowFullMenus = True
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuOrder, Me.mnuColumns, Me.mnuSelectLayout, Me.mnuAppearances, Me.mnuRefresh, Me.mnuPrint, Me.mnuSortAscending, Me.mnuSortDescending, Me.mnuColumnsBestFitAll, Me.mnuColumnsAutoFit, Me.mnuColumnsFrozen, Me.mnuColumnEditDetails, Me.mnuExpand, Me.mnuCollapse, Me.mnuExport, Me.mnuGroupBy})
        Me.UiCommandManager1.ContainerControl = Me.pnlUsrAssociator
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.ContextMenuColumns, Me.ContextMenuACT})
        Me.UiCommandManager1.Id = New System.Guid("963bcf50-9b76-42ce-a405-a626fac4da3c")
        Me.UiCommandManager1.ImageList = Me.imgMenu
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.LockCommandBars = True
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 428)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(977, 0)
        '
        'UiCommandBar1
        '
        Me.UiCommandBar1.AllowMerge = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuOrder1, Me.mnuGroupBy1, Me.Separator3, Me.mnuExpand1, Me.mnuCollapse1, Me.Separator4, Me.mnuRefresh1, Me.Separator5, Me.mnuPrint1, Me.mnuExport1})
        Me.UiCommandBar1.CommandsStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.UiCommandBar1.FullRow = True
        Me.UiCommandBar1.Key = "CommandBar1"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.Size = New System.Drawing.Size(977, 28)
        Me.UiCommandBar1.Text = "CommandBar1"
        '
        'mnuOrder1
        '
        Me.mnuOrder1.Key = "mnuOrder"
        Me.mnuOrder1.Name = "mnuOrder1"
        '
        'mnuGroupBy1
        '
        Me.mnuGroupBy1.Key = "mnuGroupBy"
        Me.mnuGroupBy1.Name = "mnuGroupBy1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuExpand1
        '
        Me.mnuExpand1.Key = "mnuExpand"
        Me.mnuExpand1.Name = "mnuExpand1"
        '
        'mnuCollapse1
        '
        Me.mnuCollapse1.Key = "mnuCollapse"
        Me.mnuCollapse1.Name = "mnuCollapse1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'mnuRefresh1
        '
        Me.mnuRefresh1.Key = "mnuRefresh"
        Me.mnuRefresh1.Name = "mnuRefresh1"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'mnuPrint1
        '
        Me.mnuPrint1.Key = "mnuPrint"
        Me.mnuPrint1.Name = "mnuPrint1"
        Me.mnuPrint1.Text = "Send to Printer"
        '
        'mnuExport1
        '
        Me.mnuExport1.ImageIndex = 88
        Me.mnuExport1.Key = "mnuExport"
        Me.mnuExport1.Name = "mnuExport1"
        '
        'mnuOrder
        '
        Me.mnuOrder.ImageIndex = 75
        Me.mnuOrder.Key = "mnuOrder"
        Me.mnuOrder.Name = "mnuOrder"
        Me.mnuOrder.Text = "Order"
        Me.mnuOrder.ToolTipText = "Open Sort Order"
        '
        'mnuColumns
        '
        Me.mnuColumns.ImageIndex = 68
        Me.mnuColumns.Key = "mnuColumns"
        Me.mnuColumns.Name = "mnuColumns"
        Me.mnuColumns.Text = "Columns"
        Me.mnuColumns.ToolTipText = "Customize Columns"
        '
        'mnuSelectLayout
        '
        Me.mnuSelectLayout.ImageIndex = 62
        Me.mnuSelectLayout.Key = "mnuSelectLayout"
        Me.mnuSelectLayout.Name = "mnuSelectLayout"
        Me.mnuSelectLayout.Text = "Select Layout"
        Me.mnuSelectLayout.ToolTipText = "Select Column Layouts"
        '
        'mnuAppearances
        '
        Me.mnuAppearances.ImageIndex = 79
        Me.mnuAppearances.Key = "mnuAppearances"
        Me.mnuAppearances.Name = "mnuAppearances"
        Me.mnuAppearances.Text = "Apprearances"
        Me.mnuAppearances.ToolTipText = "Change Appearances"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.ImageIndex = 74
        Me.mnuRefresh.Key = "mnuRefresh"
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Text = "Refresh"
        Me.mnuRefresh.ToolTipText = "Refresh "
        '
        'mnuPrint
        '
        Me.mnuPrint.ImageIndex = 4
        Me.mnuPrint.Key = "mnuPrint"
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "Print"
        Me.mnuPrint.ToolTipText = "Print Preview"
        '
        'mnuSortAscending
        '
        Me.mnuSortAscending.ImageIndex = 95
        Me.mnuSortAscending.Key = "mnuSortAscending"
        Me.mnuSortAscending.Name = "mnuSortAscending"
        Me.mnuSortAscending.Text = "Sort Ascending"
        '
        'mnuSortDescending
        '
        Me.mnuSortDescending.ImageIndex = 94
        Me.mnuSortDescending.Key = "mnuSortDescending"
        Me.mnuSortDescending.Name = "mnuSortDescending"
        Me.mnuSortDescending.Text = "Sort Descending"
        '
        'mnuColumnsBestFitAll
        '
        Me.mnuColumnsBestFitAll.Key = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll.Name = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll.Text = "Best Fit All"
        '
        'mnuColumnsAutoFit
        '
        Me.mnuColumnsAutoFit.ImageIndex = 96
        Me.mnuColumnsAutoFit.Key = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit.Name = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit.Text = "Auto Fit (No SCroll)"
        '
        'mnuColumnsFrozen
        '
        Me.mnuColumnsFrozen.ImageIndex = 99
        Me.mnuColumnsFrozen.Key = "mnuColumnsFrozen"
        Me.mnuColumnsFrozen.Name = "mnuColumnsFrozen"
        Me.mnuColumnsFrozen.Text = "Freeze Column"
        '
        'mnuColumnEditDetails
        '
        Me.mnuColumnEditDetails.Key = "mnuColumnEditDetails"
        Me.mnuColumnEditDetails.Name = "mnuColumnEditDetails"
        Me.mnuColumnEditDetails.Text = "Edit Column"
        '
        'mnuExpand
        '
        Me.mnuExpand.ImageIndex = 80
        Me.mnuExpand.Key = "mnuExpand"
        Me.mnuExpand.Name = "mnuExpand"
        Me.mnuExpand.Text = "Expand"
        Me.mnuExpand.ToolTipText = "Expand Groups"
        '
        'mnuCollapse
        '
        Me.mnuCollapse.ImageIndex = 81
        Me.mnuCollapse.Key = "mnuCollapse"
        Me.mnuCollapse.Name = "mnuCollapse"
        Me.mnuCollapse.Text = "Collpase"
        Me.mnuCollapse.ToolTipText = "Collapse Groups"
        '
        'mnuExport
        '
        Me.mnuExport.Key = "mnuExport"
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Text = "Export To Excel"
        '
        'mnuGroupBy
        '
        Me.mnuGroupBy.ImageIndex = 76
        Me.mnuGroupBy.Key = "mnuGroupBy"
        Me.mnuGroupBy.Name = "mnuGroupBy"
        Me.mnuGroupBy.Text = "Group By"
        '
        'ContextMenuColumns
        '
        Me.ContextMenuColumns.CommandManager = Me.UiCommandManager1
        Me.ContextMenuColumns.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSortAscending1, Me.mnuSortDescending1, Me.Separator6, Me.mnuColumnsBestFitAll1, Me.mnuColumnsAutoFit1, Me.Separator7, Me.mnuColumnEditDetails1, Me.mnuColumnsFrozen1, Me.Separator8, Me.mnuColumns2})
        Me.ContextMenuColumns.Key = "ContextMenuColumns"
        '
        'mnuSortAscending1
        '
        Me.mnuSortAscending1.Key = "mnuSortAscending"
        Me.mnuSortAscending1.Name = "mnuSortAscending1"
        '
        'mnuSortDescending1
        '
        Me.mnuSortDescending1.Key = "mnuSortDescending"
        Me.mnuSortDescending1.Name = "mnuSortDescending1"
        '
        'Separator6
        '
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator6.Key = "Separator"
        Me.Separator6.Name = "Separator6"
        '
        'mnuColumnsBestFitAll1
        '
        Me.mnuColumnsBestFitAll1.Key = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll1.Name = "mnuColumnsBestFitAll1"
        '
        'mnuColumnsAutoFit1
        '
        Me.mnuColumnsAutoFit1.Key = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit1.Name = "mnuColumnsAutoFit1"
        '
        'Separator7
        '
        Me.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator7.Key = "Separator"
        Me.Separator7.Name = "Separator7"
        '
        'mnuColumnEditDetails1
        '
        Me.mnuColumnEditDetails1.Key = "mnuColumnEditDetails"
        Me.mnuColumnEditDetails1.Name = "mnuColumnEditDetails1"
        '
        'mnuColumnsFrozen1
        '
        Me.mnuColumnsFrozen1.Key = "mnuColumnsFrozen"
        Me.mnuColumnsFrozen1.Name = "mnuColumnsFrozen1"
        '
        'Separator8
        '
        Me.Separator8.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator8.Key = "Separator"
        Me.Separator8.Name = "Separator8"
        '
        'mnuColumns2
        '
        Me.mnuColumns2.Key = "mnuColumns"
        Me.mnuColumns2.Name = "mnuColumns2"
        Me.mnuColumns2.Text = "Customize Column..."
        '
        'ContextMenuACT
        '
        Me.ContextMenuACT.CommandManager = Me.UiCommandManager1
        Me.ContextMenuACT.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.Separator9, Me.mnuOrder2, Me.Separator10, Me.mnuColumns3, Me.mnuSelectLayout2, Me.Separator11, Me.Separator12, Me.mnuRefresh2, Me.mnuPrint2, Me.Separator13})
        Me.ContextMenuACT.Key = "ContextMenuACT"
        '
        'Separator9
        '
        Me.Separator9.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator9.Key = "Separator"
        Me.Separator9.Name = "Separator9"
        '
        'mnuOrder2
        '
        Me.mnuOrder2.Key = "mnuOrder"
        Me.mnuOrder2.Name = "mnuOrder2"
        Me.mnuOrder2.ToolTipText = "Open Sort Order"
        '
        'Separator10
        '
        Me.Separator10.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator10.Key = "Separator"
        Me.Separator10.Name = "Separator10"
        '
        'mnuColumns3
        '
        Me.mnuColumns3.Key = "mnuColumns"
        Me.mnuColumns3.Name = "mnuColumns3"
        Me.mnuColumns3.ToolTipText = "Customize Columns"
        '
        'mnuSelectLayout2
        '
        Me.mnuSelectLayout2.Key = "mnuSelectLayout"
        Me.mnuSelectLayout2.Name = "mnuSelectLayout2"
        Me.mnuSelectLayout2.ToolTipText = "Select Customized Layout"
        '
        'Separator11
        '
        Me.Separator11.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator11.Key = "Separator"
        Me.Separator11.Name = "Separator11"
        '
        'Separator12
        '
        Me.Separator12.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator12.Key = "Separator"
        Me.Separator12.Name = "Separator12"
        '
        'mnuRefresh2
        '
        Me.mnuRefresh2.Key = "mnuRefresh"
        Me.mnuRefresh2.Name = "mnuRefresh2"
        Me.mnuRefresh2.ToolTipText = "Refresh"
        '
        'mnuPrint2
        '
        Me.mnuPrint2.Key = "mnuPrint"
        Me.mnuPrint2.Name = "mnuPrint2"
        Me.mnuPrint2.ToolTipText = "Print Preview"
        '
        'Separator13
        '
        Me.Separator13.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator13.Key = "Separator"
        Me.Separator13.Name = "Separator13"
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "")
        Me.imgMenu.Images.SetKeyName(1, "")
        Me.imgMenu.Images.SetKeyName(2, "")
        Me.imgMenu.Images.SetKeyName(3, "")
        Me.imgMenu.Images.SetKeyName(4, "")
        Me.imgMenu.Images.SetKeyName(5, "")
        Me.imgMenu.Images.SetKeyName(6, "")
        Me.imgMenu.Images.SetKeyName(7, "")
        Me.imgMenu.Images.SetKeyName(8, "")
        Me.imgMenu.Images.SetKeyName(9, "")
        Me.imgMenu.Images.SetKeyName(10, "")
        Me.imgMenu.Images.SetKeyName(11, "")
        Me.imgMenu.Images.SetKeyName(12, "")
        Me.imgMenu.Images.SetKeyName(13, "")
        Me.imgMenu.Images.SetKeyName(14, "")
        Me.imgMenu.Images.SetKeyName(15, "")
        Me.imgMenu.Images.SetKeyName(16, "")
        Me.imgMenu.Images.SetKeyName(17, "")
        Me.imgMenu.Images.SetKeyName(18, "")
        Me.imgMenu.Images.SetKeyName(19, "")
        Me.imgMenu.Images.SetKeyName(20, "")
        Me.imgMenu.Images.SetKeyName(21, "")
        Me.imgMenu.Images.SetKeyName(22, "")
        Me.imgMenu.Images.SetKeyName(23, "")
        Me.imgMenu.Images.SetKeyName(24, "")
        Me.imgMenu.Images.SetKeyName(25, "")
        Me.imgMenu.Images.SetKeyName(26, "")
        Me.imgMenu.Images.SetKeyName(27, "")
        Me.imgMenu.Images.SetKeyName(28, "")
        Me.imgMenu.Images.SetKeyName(29, "")
        Me.imgMenu.Images.SetKeyName(30, "")
        Me.imgMenu.Images.SetKeyName(31, "")
        Me.imgMenu.Images.SetKeyName(32, "")
        Me.imgMenu.Images.SetKeyName(33, "")
        Me.imgMenu.Images.SetKeyName(34, "")
        Me.imgMenu.Images.SetKeyName(35, "")
        Me.imgMenu.Images.SetKeyName(36, "")
        Me.imgMenu.Images.SetKeyName(37, "")
        Me.imgMenu.Images.SetKeyName(38, "")
        Me.imgMenu.Images.SetKeyName(39, "")
        Me.imgMenu.Images.SetKeyName(40, "")
        Me.imgMenu.Images.SetKeyName(41, "")
        Me.imgMenu.Images.SetKeyName(42, "")
        Me.imgMenu.Images.SetKeyName(43, "")
        Me.imgMenu.Images.SetKeyName(44, "")
        Me.imgMenu.Images.SetKeyName(45, "")
        Me.imgMenu.Images.SetKeyName(46, "")
        Me.imgMenu.Images.SetKeyName(47, "")
        Me.imgMenu.Images.SetKeyName(48, "")
        Me.imgMenu.Images.SetKeyName(49, "")
        Me.imgMenu.Images.SetKeyName(50, "")
        Me.imgMenu.Images.SetKeyName(51, "")
        Me.imgMenu.Images.SetKeyName(52, "")
        Me.imgMenu.Images.SetKeyName(53, "")
        Me.imgMenu.Images.SetKeyName(54, "")
        Me.imgMenu.Images.SetKeyName(55, "")
        Me.imgMenu.Images.SetKeyName(56, "")
        Me.imgMenu.Images.SetKeyName(57, "")
        Me.imgMenu.Images.SetKeyName(58, "")
        Me.imgMenu.Images.SetKeyName(59, "")
        Me.imgMenu.Images.SetKeyName(60, "")
        Me.imgMenu.Images.SetKeyName(61, "")
        Me.imgMenu.Images.SetKeyName(62, "")
        Me.imgMenu.Images.SetKeyName(63, "")
        Me.imgMenu.Images.SetKeyName(64, "")
        Me.imgMenu.Images.SetKeyName(65, "")
        Me.imgMenu.Images.SetKeyName(66, "")
        Me.imgMenu.Images.SetKeyName(67, "")
        Me.imgMenu.Images.SetKeyName(68, "")
        Me.imgMenu.Images.SetKeyName(69, "")
        Me.imgMenu.Images.SetKeyName(70, "")
        Me.imgMenu.Images.SetKeyName(71, "")
        Me.imgMenu.Images.SetKeyName(72, "")
        Me.imgMenu.Images.SetKeyName(73, "")
        Me.imgMenu.Images.SetKeyName(74, "")
        Me.imgMenu.Images.SetKeyName(75, "")
        Me.imgMenu.Images.SetKeyName(76, "")
        Me.imgMenu.Images.SetKeyName(77, "")
        Me.imgMenu.Images.SetKeyName(78, "")
        Me.imgMenu.Images.SetKeyName(79, "")
        Me.imgMenu.Images.SetKeyName(80, "")
        Me.imgMenu.Images.SetKeyName(81, "")
        Me.imgMenu.Images.SetKeyName(82, "")
        Me.imgMenu.Images.SetKeyName(83, "")
        Me.imgMenu.Images.SetKeyName(84, "")
        Me.imgMenu.Images.SetKeyName(85, "")
        Me.imgMenu.Images.SetKeyName(86, "")
        Me.imgMenu.Images.SetKeyName(87, "")
        Me.imgMenu.Images.SetKeyName(88, "")
        Me.imgMenu.Images.SetKeyName(89, "")
        Me.imgMenu.Images.SetKeyName(90, "")
        Me.imgMenu.Images.SetKeyName(91, "")
        Me.imgMenu.Images.SetKeyName(92, "")
        Me.imgMenu.Images.SetKeyName(93, "")
        Me.imgMenu.Images.SetKeyName(94, "")
        Me.imgMenu.Images.SetKeyName(95, "")
        Me.imgMenu.Images.SetKeyName(96, "")
        Me.imgMenu.Images.SetKeyName(97, "")
        Me.imgMenu.Images.SetKeyName(98, "")
        Me.imgMenu.Images.SetKeyName(99, "")
        Me.imgMenu.Images.SetKeyName(100, "")
        Me.imgMenu.Images.SetKeyName(101, "")
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(977, 28)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 400)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Controls.Add(Me.UiCommandBar1)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(977, 28)
        '
        'lblCount
        '
        Me.lblCount.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCount.Location = New System.Drawing.Point(387, 92)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(548, 25)
        Me.lblCount.TabIndex = 126
        Me.lblCount.Text = "xxxx"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitle.Location = New System.Drawing.Point(12, 90)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(369, 21)
        Me.lblTitle.TabIndex = 117
        Me.lblTitle.Text = "Application Title"
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LogoPictureBox.Image = CType(resources.GetObject("LogoPictureBox.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(12, 12)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(359, 63)
        Me.LogoPictureBox.TabIndex = 115
        Me.LogoPictureBox.TabStop = False
        '
        'lblCompany
        '
        Me.lblCompany.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCompany.Location = New System.Drawing.Point(387, 49)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(289, 16)
        Me.lblCompany.TabIndex = 119
        Me.lblCompany.Text = "CompanyName"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(387, 65)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(138, 13)
        Me.LinkLabel1.TabIndex = 120
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.ZennoZa.example"
        '
        'lblCopyright
        '
        Me.lblCopyright.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCopyright.Location = New System.Drawing.Point(387, 31)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(289, 16)
        Me.lblCopyright.TabIndex = 118
        Me.lblCopyright.Text = "Copyright"
        '
        'lblVersion
        '
        Me.lblVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblVersion.Location = New System.Drawing.Point(387, 14)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(289, 16)
        Me.lblVersion.TabIndex = 116
        Me.lblVersion.Text = "Version"
        '
        'uiBtnExport
        '
        Me.uiBtnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnExport.Location = New System.Drawing.Point(775, 9)
        Me.uiBtnExport.Name = "uiBtnExport"
        Me.uiBtnExport.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnExport.TabIndex = 123
        Me.uiBtnExport.Text = "Export"
        Me.uiBtnExport.UseVisualStyleBackColor = True
        '
        'uiBtnClose
        '
        Me.uiBtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnClose.Location = New System.Drawing.Point(890, 9)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnClose.TabIndex = 124
        Me.uiBtnClose.Text = "Close"
        Me.uiBtnClose.UseVisualStyleBackColor = True
        '
        'uiBtnConvert
        '
        Me.uiBtnConvert.Location = New System.Drawing.Point(24, 9)
        Me.uiBtnConvert.Name = "uiBtnConvert"
        Me.uiBtnConvert.Size = New System.Drawing.Size(160, 30)
        Me.uiBtnConvert.TabIndex = 125
        Me.uiBtnConvert.Text = "Convert to ACT! Relations"
        Me.uiBtnConvert.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.uiBtnConvert)
        Me.Panel2.Controls.Add(Me.uiBtnExport)
        Me.Panel2.Controls.Add(Me.uiBtnClose)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 566)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1007, 51)
        Me.Panel2.TabIndex = 126
        '
        'dsAssociations
        '
        Me.dsAssociations.DataSetName = "dsAssociations"
        Me.dsAssociations.Locale = New System.Globalization.CultureInfo("en-US")
        Me.dsAssociations.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8})
        Me.DataTable1.TableName = "Associations"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "TBL_CONTACT.COMPANYNAME"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "TBL_CONTACT.COMPANYID"
        Me.DataColumn2.DataType = GetType(System.Guid)
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "TBL_CONTACT.FULLNAME"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "TBL_CONTACT.CONTACTID"
        Me.DataColumn4.DataType = GetType(System.Guid)
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "TBL_CONTACT.REFERRALDATE"
        Me.DataColumn5.DataType = GetType(System.DateTime)
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "TBL_CONTACT.REFERRALCOMPANYNAME"
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "TBL_CONTACT.REFERRALFULLNAME"
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "TBL_CONTACT.REFERRALCONTACTID"
        Me.DataColumn8.DataType = GetType(System.Guid)
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "LanraTix.chm"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.AddExtension = False
        Me.OpenFileDialog1.Filter = "Appointment Files|*.sch|All Files| *.*"
        Me.OpenFileDialog1.Title = "Schedule Sample"
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1007, 617)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.pnlUsrAssociator)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.lblCompany)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblVersion)
        Me.Name = "frmAbout"
        Me.Text = "frmAbout"
        Me.pnlUsrAssociator.ResumeLayout(False)
        CType(Me.GridEXAssociations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuACT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dsAssociations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlUsrAssociator As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents uiBtnExport As System.Windows.Forms.Button
    Friend WithEvents uiBtnClose As System.Windows.Forms.Button
    Friend WithEvents uiBtnConvert As System.Windows.Forms.Button
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents dsAssociations As System.Data.DataSet
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents ContextMenuColumns As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents ContextMenuACT As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents GridEXPrintDocument1 As Janus.Windows.GridEX.GridEXPrintDocument
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GridEXAssociations As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents mnuOrder1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExpand1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCollapse1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuRefresh1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOrder As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectLayout As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAppearances As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuRefresh As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortAscending As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortDescending As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsBestFitAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsAutoFit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsFrozen As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnEditDetails As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExpand As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCollapse As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortAscending1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortDescending1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsBestFitAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsAutoFit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator7 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnEditDetails1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsFrozen1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator8 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator9 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOrder2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator10 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectLayout2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator11 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator12 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuRefresh2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator13 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExport1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExport As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGroupBy1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGroupBy As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
End Class
