<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrAttachedToCustomTable
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrAttachedToCustomTable))
        Me.GridEX_CustomTables = New Janus.Windows.GridEX.GridEX
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.mnuEntityNew2 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityNew")
        Me.mnuEntityEdit2 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityEdit")
        Me.mnuRemove1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityRemove")
        Me.Separator10 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuEntityDelete2 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityDelete")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuCustomizeColumns2 = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns")
        Me.mnuFilterRow1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFilterRow")
        Me.mnuTotalRow1 = New Janus.Windows.UI.CommandBars.UICommand("mnuMathSums")
        Me.Separator11 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSort2 = New Janus.Windows.UI.CommandBars.UICommand("mnuSort")
        Me.mnuGroupBy2 = New Janus.Windows.UI.CommandBars.UICommand("mnuGroupBy")
        Me.Separator13 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuExportToExcel2 = New Janus.Windows.UI.CommandBars.UICommand("mnuExportToExcel")
        Me.mnuPrint2 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuCustomizeColumns = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns")
        Me.mnuCustomizeColumns_save1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns_save")
        Me.Separator12 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuCustomizeColumns_new1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns_new")
        Me.mnuCustomizeColumns_Manager1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns_Manager")
        Me.Separator14 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuCustomizeColumns_Customize1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns_Customize")
        Me.mnuSort = New Janus.Windows.UI.CommandBars.UICommand("mnuSort")
        Me.mnuGroupBy = New Janus.Windows.UI.CommandBars.UICommand("mnuGroupBy")
        Me.mnuAppearances = New Janus.Windows.UI.CommandBars.UICommand("mnuAppearances")
        Me.mnuExportto = New Janus.Windows.UI.CommandBars.UICommand("mnuExportto")
        Me.mnuExportToExcel = New Janus.Windows.UI.CommandBars.UICommand("mnuExportToExcel")
        Me.mnuPrint = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuEntity = New Janus.Windows.UI.CommandBars.UICommand("mnuEntity")
        Me.mnuEntityNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityNew")
        Me.mnuEntityEdit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityEdit")
        Me.mnuEntityDuplicate1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityDuplicate")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuEntityDelete1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityDelete")
        Me.mnuEntityNew = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityNew")
        Me.mnuEntityEdit = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityEdit")
        Me.mnuEntityDelete = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityDelete")
        Me.mnuEntityDuplicate = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityDuplicate")
        Me.mnuSortAscending = New Janus.Windows.UI.CommandBars.UICommand("mnuSortAscending")
        Me.mnuSortDescending = New Janus.Windows.UI.CommandBars.UICommand("mnuSortDescending")
        Me.mnuBestFitAll = New Janus.Windows.UI.CommandBars.UICommand("mnuBestFitAll")
        Me.mnuAutoFit = New Janus.Windows.UI.CommandBars.UICommand("mnuAutoFit")
        Me.mnuEditColumn = New Janus.Windows.UI.CommandBars.UICommand("mnuEditColumn")
        Me.mnuAddColumn = New Janus.Windows.UI.CommandBars.UICommand("mnuAddColumn")
        Me.mnuFreeze = New Janus.Windows.UI.CommandBars.UICommand("mnuFreeze")
        Me.mnuEntityRemove = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityRemove")
        Me.mnuMathSums = New Janus.Windows.UI.CommandBars.UICommand("mnuMathSums")
        Me.mnuCustomizeColumns_save = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns_save")
        Me.mnuCustomizeColumns_new = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns_new")
        Me.mnuCustomizeColumns_Manager = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns_Manager")
        Me.mnuCustomizeColumns_Customize = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns_Customize")
        Me.mnuFilterRow = New Janus.Windows.UI.CommandBars.UICommand("mnuFilterRow")
        Me.UiContextMenu2 = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuSortAscending1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSortAscending")
        Me.mnuSortDescending1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSortDescending")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuBestFitAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuBestFitAll")
        Me.mnuAutoFit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAutoFit")
        Me.Separator7 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuEditColumn1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEditColumn")
        Me.mnuAddColumn1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAddColumn")
        Me.mnuFreeze1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFreeze")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnuEntityNew3 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityNew")
        Me.mnuEntityEdit3 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityEdit")
        Me.mnuEntityDuplicate2 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityDuplicate")
        Me.mnuEntityRemove1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityRemove")
        Me.Separator8 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuEntityDelete3 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityDelete")
        Me.Separator9 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuCustomizeColumns1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns")
        Me.mnuAppearances1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAppearances")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuSort1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSort")
        Me.mnuGroupBy1 = New Janus.Windows.UI.CommandBars.UICommand("mnuGroupBy")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuExportto1 = New Janus.Windows.UI.CommandBars.UICommand("mnuExportto")
        Me.mnuExportToExcel1 = New Janus.Windows.UI.CommandBars.UICommand("mnuExportToExcel")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPrint1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        CType(Me.GridEX_CustomTables, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridEX_CustomTables
        '
        Me.GridEX_CustomTables.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX_CustomTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_CustomTables.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_CustomTables.GroupByBoxVisible = False
        Me.GridEX_CustomTables.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_CustomTables.Location = New System.Drawing.Point(0, 28)
        Me.GridEX_CustomTables.Name = "GridEX_CustomTables"
        Me.GridEX_CustomTables.Size = New System.Drawing.Size(721, 128)
        Me.GridEX_CustomTables.TabIndex = 0
        Me.GridEX_CustomTables.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "ACT_Layouts_Customize.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ACT_Sort.bmp")
        Me.ImageList1.Images.SetKeyName(2, "ACT_Groupby.bmp")
        Me.ImageList1.Images.SetKeyName(3, "ACT_Appearance.bmp")
        Me.ImageList1.Images.SetKeyName(4, "ACT_ExportExcel.bmp")
        Me.ImageList1.Images.SetKeyName(5, "ACT_Print.bmp")
        Me.ImageList1.Images.SetKeyName(6, "ACT_Delete_contact.bmp")
        Me.ImageList1.Images.SetKeyName(7, "Copy.bmp")
        Me.ImageList1.Images.SetKeyName(8, "new.bmp")
        Me.ImageList1.Images.SetKeyName(9, "edit.bmp")
        Me.ImageList1.Images.SetKeyName(10, "Remove.bmp")
        Me.ImageList1.Images.SetKeyName(11, "Math.bmp")
        Me.ImageList1.Images.SetKeyName(12, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(13, "Layouts.bmp")
        Me.ImageList1.Images.SetKeyName(14, "FilterCalendar.ico")
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEntityNew3, Me.mnuEntityEdit3, Me.mnuEntityDuplicate2, Me.mnuEntityRemove1, Me.Separator8, Me.mnuEntityDelete3, Me.Separator9, Me.mnuCustomizeColumns1, Me.mnuAppearances1, Me.Separator1, Me.mnuSort1, Me.mnuGroupBy1, Me.Separator2, Me.mnuExportto1, Me.mnuExportToExcel1, Me.Separator3, Me.mnuPrint1})
        Me.UiContextMenu1.Key = "ContextMenu1"
        Me.UiContextMenu1.VisualStyle = Janus.Windows.UI.VisualStyle.VS2005
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuCustomizeColumns, Me.mnuSort, Me.mnuGroupBy, Me.mnuAppearances, Me.mnuExportto, Me.mnuExportToExcel, Me.mnuPrint, Me.mnuEntity, Me.mnuEntityNew, Me.mnuEntityEdit, Me.mnuEntityDelete, Me.mnuEntityDuplicate, Me.mnuSortAscending, Me.mnuSortDescending, Me.mnuBestFitAll, Me.mnuAutoFit, Me.mnuEditColumn, Me.mnuAddColumn, Me.mnuFreeze, Me.mnuEntityRemove, Me.mnuMathSums, Me.mnuCustomizeColumns_save, Me.mnuCustomizeColumns_new, Me.mnuCustomizeColumns_Manager, Me.mnuCustomizeColumns_Customize, Me.mnuFilterRow})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu2, Me.UiContextMenu1})
        Me.UiCommandManager1.Id = New System.Guid("f3e94c51-eb36-43ed-89d2-189857a74545")
        Me.UiCommandManager1.ImageList = Me.ImageList1
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Black
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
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
        'UiCommandBar1
        '
        Me.UiCommandBar1.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEntityNew2, Me.mnuEntityEdit2, Me.mnuRemove1, Me.Separator10, Me.mnuEntityDelete2, Me.Separator4, Me.mnuCustomizeColumns2, Me.mnuFilterRow1, Me.mnuTotalRow1, Me.Separator11, Me.mnuSort2, Me.mnuGroupBy2, Me.Separator13, Me.mnuExportToExcel2, Me.mnuPrint2})
        Me.UiCommandBar1.FullRow = True
        Me.UiCommandBar1.ImageList = Me.ImageList1
        Me.UiCommandBar1.Key = "CommandBar1"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Black
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiCommandBar1.Size = New System.Drawing.Size(721, 28)
        Me.UiCommandBar1.Text = "CommandBar1"
        '
        'mnuEntityNew2
        '
        Me.mnuEntityNew2.Key = "mnuEntityNew"
        Me.mnuEntityNew2.Name = "mnuEntityNew2"
        '
        'mnuEntityEdit2
        '
        Me.mnuEntityEdit2.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
        Me.mnuEntityEdit2.Key = "mnuEntityEdit"
        Me.mnuEntityEdit2.Name = "mnuEntityEdit2"
        '
        'mnuRemove1
        '
        Me.mnuRemove1.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
        Me.mnuRemove1.Key = "mnuEntityRemove"
        Me.mnuRemove1.Name = "mnuRemove1"
        '
        'Separator10
        '
        Me.Separator10.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator10.Key = "Separator"
        Me.Separator10.Name = "Separator10"
        '
        'mnuEntityDelete2
        '
        Me.mnuEntityDelete2.Enabled = Janus.Windows.UI.InheritableBoolean.[False]
        Me.mnuEntityDelete2.Key = "mnuEntityDelete"
        Me.mnuEntityDelete2.Name = "mnuEntityDelete2"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'mnuCustomizeColumns2
        '
        Me.mnuCustomizeColumns2.Key = "mnuCustomizeColumns"
        Me.mnuCustomizeColumns2.Name = "mnuCustomizeColumns2"
        Me.mnuCustomizeColumns2.Text = "Columns"
        '
        'mnuFilterRow1
        '
        Me.mnuFilterRow1.Key = "mnuFilterRow"
        Me.mnuFilterRow1.Name = "mnuFilterRow1"
        '
        'mnuTotalRow1
        '
        Me.mnuTotalRow1.Key = "mnuMathSums"
        Me.mnuTotalRow1.Name = "mnuTotalRow1"
        '
        'Separator11
        '
        Me.Separator11.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator11.Key = "Separator"
        Me.Separator11.Name = "Separator11"
        '
        'mnuSort2
        '
        Me.mnuSort2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuSort2.Key = "mnuSort"
        Me.mnuSort2.Name = "mnuSort2"
        Me.mnuSort2.Text = "Sorting"
        '
        'mnuGroupBy2
        '
        Me.mnuGroupBy2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuGroupBy2.Key = "mnuGroupBy"
        Me.mnuGroupBy2.Name = "mnuGroupBy2"
        Me.mnuGroupBy2.Text = "Grouping"
        '
        'Separator13
        '
        Me.Separator13.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator13.Key = "Separator"
        Me.Separator13.Name = "Separator13"
        '
        'mnuExportToExcel2
        '
        Me.mnuExportToExcel2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuExportToExcel2.Key = "mnuExportToExcel"
        Me.mnuExportToExcel2.Name = "mnuExportToExcel2"
        Me.mnuExportToExcel2.Text = "Export"
        '
        'mnuPrint2
        '
        Me.mnuPrint2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuPrint2.Key = "mnuPrint"
        Me.mnuPrint2.Name = "mnuPrint2"
        Me.mnuPrint2.Text = "Print"
        '
        'mnuCustomizeColumns
        '
        Me.mnuCustomizeColumns.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuCustomizeColumns_save1, Me.Separator12, Me.mnuCustomizeColumns_new1, Me.mnuCustomizeColumns_Manager1, Me.Separator14, Me.mnuCustomizeColumns_Customize1})
        Me.mnuCustomizeColumns.ImageKey = "Layouts.bmp"
        Me.mnuCustomizeColumns.Key = "mnuCustomizeColumns"
        Me.mnuCustomizeColumns.Name = "mnuCustomizeColumns"
        Me.mnuCustomizeColumns.Text = "Columns"
        '
        'mnuCustomizeColumns_save1
        '
        Me.mnuCustomizeColumns_save1.Key = "mnuCustomizeColumns_save"
        Me.mnuCustomizeColumns_save1.Name = "mnuCustomizeColumns_save1"
        '
        'Separator12
        '
        Me.Separator12.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator12.Key = "Separator"
        Me.Separator12.Name = "Separator12"
        '
        'mnuCustomizeColumns_new1
        '
        Me.mnuCustomizeColumns_new1.Key = "mnuCustomizeColumns_new"
        Me.mnuCustomizeColumns_new1.Name = "mnuCustomizeColumns_new1"
        '
        'mnuCustomizeColumns_Manager1
        '
        Me.mnuCustomizeColumns_Manager1.Key = "mnuCustomizeColumns_Manager"
        Me.mnuCustomizeColumns_Manager1.Name = "mnuCustomizeColumns_Manager1"
        '
        'Separator14
        '
        Me.Separator14.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator14.Key = "Separator"
        Me.Separator14.Name = "Separator14"
        '
        'mnuCustomizeColumns_Customize1
        '
        Me.mnuCustomizeColumns_Customize1.Key = "mnuCustomizeColumns_Customize"
        Me.mnuCustomizeColumns_Customize1.Name = "mnuCustomizeColumns_Customize1"
        '
        'mnuSort
        '
        Me.mnuSort.ImageIndex = 1
        Me.mnuSort.Key = "mnuSort"
        Me.mnuSort.Name = "mnuSort"
        Me.mnuSort.Text = "Sort..."
        '
        'mnuGroupBy
        '
        Me.mnuGroupBy.ImageIndex = 2
        Me.mnuGroupBy.Key = "mnuGroupBy"
        Me.mnuGroupBy.Name = "mnuGroupBy"
        Me.mnuGroupBy.Text = "Group By..."
        '
        'mnuAppearances
        '
        Me.mnuAppearances.ImageIndex = 3
        Me.mnuAppearances.Key = "mnuAppearances"
        Me.mnuAppearances.Name = "mnuAppearances"
        Me.mnuAppearances.Text = "Appearances..."
        '
        'mnuExportto
        '
        Me.mnuExportto.Key = "mnuExportto"
        Me.mnuExportto.Name = "mnuExportto"
        Me.mnuExportto.Text = "Export To..."
        '
        'mnuExportToExcel
        '
        Me.mnuExportToExcel.ImageIndex = 4
        Me.mnuExportToExcel.Key = "mnuExportToExcel"
        Me.mnuExportToExcel.Name = "mnuExportToExcel"
        Me.mnuExportToExcel.Text = "Export To Excel..."
        '
        'mnuPrint
        '
        Me.mnuPrint.ImageIndex = 5
        Me.mnuPrint.Key = "mnuPrint"
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "Print..."
        '
        'mnuEntity
        '
        Me.mnuEntity.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEntityNew1, Me.mnuEntityEdit1, Me.mnuEntityDuplicate1, Me.Separator5, Me.mnuEntityDelete1})
        Me.mnuEntity.Key = "mnuEntity"
        Me.mnuEntity.Name = "mnuEntity"
        Me.mnuEntity.Text = "Entity"
        '
        'mnuEntityNew1
        '
        Me.mnuEntityNew1.Key = "mnuEntityNew"
        Me.mnuEntityNew1.Name = "mnuEntityNew1"
        '
        'mnuEntityEdit1
        '
        Me.mnuEntityEdit1.Key = "mnuEntityEdit"
        Me.mnuEntityEdit1.Name = "mnuEntityEdit1"
        '
        'mnuEntityDuplicate1
        '
        Me.mnuEntityDuplicate1.Key = "mnuEntityDuplicate"
        Me.mnuEntityDuplicate1.Name = "mnuEntityDuplicate1"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'mnuEntityDelete1
        '
        Me.mnuEntityDelete1.Key = "mnuEntityDelete"
        Me.mnuEntityDelete1.Name = "mnuEntityDelete1"
        '
        'mnuEntityNew
        '
        Me.mnuEntityNew.ImageKey = "new.bmp"
        Me.mnuEntityNew.Key = "mnuEntityNew"
        Me.mnuEntityNew.Name = "mnuEntityNew"
        Me.mnuEntityNew.Text = "New Entity"
        '
        'mnuEntityEdit
        '
        Me.mnuEntityEdit.ImageKey = "edit.bmp"
        Me.mnuEntityEdit.Key = "mnuEntityEdit"
        Me.mnuEntityEdit.Name = "mnuEntityEdit"
        Me.mnuEntityEdit.Text = "Edit"
        '
        'mnuEntityDelete
        '
        Me.mnuEntityDelete.ImageKey = "ACT_Delete_contact.bmp"
        Me.mnuEntityDelete.Key = "mnuEntityDelete"
        Me.mnuEntityDelete.Name = "mnuEntityDelete"
        Me.mnuEntityDelete.Text = "Delete"
        '
        'mnuEntityDuplicate
        '
        Me.mnuEntityDuplicate.ImageKey = "Copy.bmp"
        Me.mnuEntityDuplicate.Key = "mnuEntityDuplicate"
        Me.mnuEntityDuplicate.Name = "mnuEntityDuplicate"
        Me.mnuEntityDuplicate.Text = "Duplicate"
        '
        'mnuSortAscending
        '
        Me.mnuSortAscending.Key = "mnuSortAscending"
        Me.mnuSortAscending.Name = "mnuSortAscending"
        Me.mnuSortAscending.Text = "Sort Ascending"
        '
        'mnuSortDescending
        '
        Me.mnuSortDescending.Key = "mnuSortDescending"
        Me.mnuSortDescending.Name = "mnuSortDescending"
        Me.mnuSortDescending.Text = "Sort Descending"
        '
        'mnuBestFitAll
        '
        Me.mnuBestFitAll.Key = "mnuBestFitAll"
        Me.mnuBestFitAll.Name = "mnuBestFitAll"
        Me.mnuBestFitAll.Text = "Best Fit All"
        '
        'mnuAutoFit
        '
        Me.mnuAutoFit.Key = "mnuAutoFit"
        Me.mnuAutoFit.Name = "mnuAutoFit"
        Me.mnuAutoFit.Text = "Auto Fit (No Scroll)"
        '
        'mnuEditColumn
        '
        Me.mnuEditColumn.Key = "mnuEditColumn"
        Me.mnuEditColumn.Name = "mnuEditColumn"
        Me.mnuEditColumn.Text = "Edit Column..."
        '
        'mnuAddColumn
        '
        Me.mnuAddColumn.Key = "mnuAddColumn"
        Me.mnuAddColumn.Name = "mnuAddColumn"
        Me.mnuAddColumn.Text = "Add Column..."
        '
        'mnuFreeze
        '
        Me.mnuFreeze.Key = "mnuFreeze"
        Me.mnuFreeze.Name = "mnuFreeze"
        Me.mnuFreeze.Text = "Freeze Column"
        '
        'mnuEntityRemove
        '
        Me.mnuEntityRemove.ImageIndex = 10
        Me.mnuEntityRemove.Key = "mnuEntityRemove"
        Me.mnuEntityRemove.Name = "mnuEntityRemove"
        Me.mnuEntityRemove.Text = "Remove"
        '
        'mnuMathSums
        '
        Me.mnuMathSums.ImageKey = "Math.bmp"
        Me.mnuMathSums.Key = "mnuMathSums"
        Me.mnuMathSums.Name = "mnuMathSums"
        Me.mnuMathSums.Text = "Math"
        '
        'mnuCustomizeColumns_save
        '
        Me.mnuCustomizeColumns_save.ImageKey = "Save.bmp"
        Me.mnuCustomizeColumns_save.Key = "mnuCustomizeColumns_save"
        Me.mnuCustomizeColumns_save.Name = "mnuCustomizeColumns_save"
        Me.mnuCustomizeColumns_save.Text = "Save List Layout"
        '
        'mnuCustomizeColumns_new
        '
        Me.mnuCustomizeColumns_new.Key = "mnuCustomizeColumns_new"
        Me.mnuCustomizeColumns_new.Name = "mnuCustomizeColumns_new"
        Me.mnuCustomizeColumns_new.Text = "New List Layout..."
        '
        'mnuCustomizeColumns_Manager
        '
        Me.mnuCustomizeColumns_Manager.Key = "mnuCustomizeColumns_Manager"
        Me.mnuCustomizeColumns_Manager.Name = "mnuCustomizeColumns_Manager"
        Me.mnuCustomizeColumns_Manager.Text = "Manager List Layout..."
        '
        'mnuCustomizeColumns_Customize
        '
        Me.mnuCustomizeColumns_Customize.ImageKey = "Layouts.bmp"
        Me.mnuCustomizeColumns_Customize.Key = "mnuCustomizeColumns_Customize"
        Me.mnuCustomizeColumns_Customize.Name = "mnuCustomizeColumns_Customize"
        Me.mnuCustomizeColumns_Customize.Text = "Customize Current Layout..."
        '
        'mnuFilterRow
        '
        Me.mnuFilterRow.ImageKey = "FilterCalendar.ico"
        Me.mnuFilterRow.Key = "mnuFilterRow"
        Me.mnuFilterRow.Name = "mnuFilterRow"
        Me.mnuFilterRow.Text = "Filter"
        '
        'UiContextMenu2
        '
        Me.UiContextMenu2.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu2.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSortAscending1, Me.mnuSortDescending1, Me.Separator6, Me.mnuBestFitAll1, Me.mnuAutoFit1, Me.Separator7, Me.mnuEditColumn1, Me.mnuAddColumn1, Me.mnuFreeze1})
        Me.UiContextMenu2.Key = "ContextMenu2"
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
        'mnuBestFitAll1
        '
        Me.mnuBestFitAll1.Key = "mnuBestFitAll"
        Me.mnuBestFitAll1.Name = "mnuBestFitAll1"
        '
        'mnuAutoFit1
        '
        Me.mnuAutoFit1.Key = "mnuAutoFit"
        Me.mnuAutoFit1.Name = "mnuAutoFit1"
        '
        'Separator7
        '
        Me.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator7.Key = "Separator"
        Me.Separator7.Name = "Separator7"
        '
        'mnuEditColumn1
        '
        Me.mnuEditColumn1.Key = "mnuEditColumn"
        Me.mnuEditColumn1.Name = "mnuEditColumn1"
        '
        'mnuAddColumn1
        '
        Me.mnuAddColumn1.Key = "mnuAddColumn"
        Me.mnuAddColumn1.Name = "mnuAddColumn1"
        '
        'mnuFreeze1
        '
        Me.mnuFreeze1.Key = "mnuFreeze"
        Me.mnuFreeze1.Name = "mnuFreeze1"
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
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Controls.Add(Me.UiCommandBar1)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(721, 28)
        '
        'mnuEntityNew3
        '
        Me.mnuEntityNew3.Key = "mnuEntityNew"
        Me.mnuEntityNew3.Name = "mnuEntityNew3"
        '
        'mnuEntityEdit3
        '
        Me.mnuEntityEdit3.Key = "mnuEntityEdit"
        Me.mnuEntityEdit3.Name = "mnuEntityEdit3"
        Me.mnuEntityEdit3.Text = "Edit..."
        '
        'mnuEntityDuplicate2
        '
        Me.mnuEntityDuplicate2.Key = "mnuEntityDuplicate"
        Me.mnuEntityDuplicate2.Name = "mnuEntityDuplicate2"
        Me.mnuEntityDuplicate2.Text = "Duplicate..."
        '
        'mnuEntityRemove1
        '
        Me.mnuEntityRemove1.Key = "mnuEntityRemove"
        Me.mnuEntityRemove1.Name = "mnuEntityRemove1"
        '
        'Separator8
        '
        Me.Separator8.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator8.Key = "Separator"
        Me.Separator8.Name = "Separator8"
        '
        'mnuEntityDelete3
        '
        Me.mnuEntityDelete3.Key = "mnuEntityDelete"
        Me.mnuEntityDelete3.Name = "mnuEntityDelete3"
        Me.mnuEntityDelete3.Text = "Delete..."
        '
        'Separator9
        '
        Me.Separator9.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator9.Key = "Separator"
        Me.Separator9.Name = "Separator9"
        '
        'mnuCustomizeColumns1
        '
        Me.mnuCustomizeColumns1.Key = "mnuCustomizeColumns"
        Me.mnuCustomizeColumns1.Name = "mnuCustomizeColumns1"
        '
        'mnuAppearances1
        '
        Me.mnuAppearances1.Key = "mnuAppearances"
        Me.mnuAppearances1.Name = "mnuAppearances1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuSort1
        '
        Me.mnuSort1.Key = "mnuSort"
        Me.mnuSort1.Name = "mnuSort1"
        '
        'mnuGroupBy1
        '
        Me.mnuGroupBy1.Key = "mnuGroupBy"
        Me.mnuGroupBy1.Name = "mnuGroupBy1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuExportto1
        '
        Me.mnuExportto1.Key = "mnuExportto"
        Me.mnuExportto1.Name = "mnuExportto1"
        '
        'mnuExportToExcel1
        '
        Me.mnuExportToExcel1.Key = "mnuExportToExcel"
        Me.mnuExportToExcel1.Name = "mnuExportToExcel1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuPrint1
        '
        Me.mnuPrint1.Key = "mnuPrint"
        Me.mnuPrint1.Name = "mnuPrint1"
        '
        'usrAttachedToCustomTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.GridEX_CustomTables)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "usrAttachedToCustomTable"
        Me.Size = New System.Drawing.Size(721, 156)
        CType(Me.GridEX_CustomTables, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEX_CustomTables As Janus.Windows.GridEX.GridEX
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuCustomizeColumns As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSort As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGroupBy As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAppearances As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExportto As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExportToExcel As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomizeColumns1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAppearances1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSort1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGroupBy1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExportto1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExportToExcel1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomizeColumns2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSort2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuGroupBy2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExportToExcel2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntity As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityEdit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityDelete As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityDuplicate As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityEdit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityDuplicate1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityDelete1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortAscending As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortDescending As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuBestFitAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAutoFit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEditColumn As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAddColumn As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFreeze As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu2 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuSortAscending1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSortDescending1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuBestFitAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAutoFit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator7 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEditColumn1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAddColumn1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFreeze1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityNew2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityEdit2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityDelete2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityNew3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityEdit3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityDuplicate2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator8 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityDelete3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator9 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuRemove1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator10 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityRemove As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityRemove1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator13 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuTotalRow1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator11 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMathSums As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomizeColumns_save1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator12 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomizeColumns_new1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomizeColumns_Manager1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator14 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomizeColumns_Customize1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomizeColumns_save As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomizeColumns_new As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomizeColumns_Manager As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomizeColumns_Customize As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFilterRow1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFilterRow As Janus.Windows.UI.CommandBars.UICommand

End Class
