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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrAttachedToCustomTable))
        Me.GridEX_CustomTables = New Janus.Windows.GridEX.GridEX()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UiContextMenu1Attach = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.UiCommandManagerAttach = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.UiCommandBarAttach = New Janus.Windows.UI.CommandBars.UICommandBar()
        Me.mnuEntityNew2 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityNew")
        Me.mnuEntityBatch1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityBatch")
        Me.mnuEntityBatchPhoto1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityBatchPhoto")
        Me.Separator15 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuEntityEdit2 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityEdit")
        Me.mnuRemove1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityRemove")
        Me.mnuEntityDelete2 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityDelete")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuMathSums1 = New Janus.Windows.UI.CommandBars.UICommand("mnuMathSums")
        Me.mnuEditColumn2 = New Janus.Windows.UI.CommandBars.UICommand("mnuEditColumn")
        Me.mnuPrint2 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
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
        Me.mnuEntityBatch = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityBatch")
        Me.mnuEditMode = New Janus.Windows.UI.CommandBars.UICommand("mnuEditMode")
        Me.mnuShowTotal = New Janus.Windows.UI.CommandBars.UICommand("mnuShowTotal")
        Me.mnuEntityBatchPhoto = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityBatchPhoto")
        Me.UiContextMenu2Attach = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.mnuSortAscending1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSortAscending")
        Me.mnuSortDescending1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSortDescending")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuBestFitAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuBestFitAll")
        Me.mnuAutoFit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAutoFit")
        Me.Separator7 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuEditColumn1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEditColumn")
        Me.mnuAddColumn1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAddColumn")
        Me.mnuFreeze1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFreeze")
        Me.Separator10 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuShowTotal1 = New Janus.Windows.UI.CommandBars.UICommand("mnuShowTotal")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebarAttach = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.mnuEntityNew3 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityNew")
        Me.mnuEntityEdit3 = New Janus.Windows.UI.CommandBars.UICommand("mnuEntityEdit")
        Me.mnuEditMode1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEditMode")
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
        CType(Me.UiContextMenu1Attach, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManagerAttach, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBarAttach, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu2Attach, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebarAttach, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebarAttach.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridEX_CustomTables
        '
        Me.GridEX_CustomTables.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX_CustomTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_CustomTables.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_CustomTables.GroupByBoxVisible = False
        Me.GridEX_CustomTables.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX_CustomTables.Location = New System.Drawing.Point(1, 29)
        Me.GridEX_CustomTables.Name = "GridEX_CustomTables"
        Me.GridEX_CustomTables.Size = New System.Drawing.Size(1085, 120)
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
        'UiContextMenu1Attach
        '
        Me.UiContextMenu1Attach.CommandManager = Me.UiCommandManagerAttach
        Me.UiContextMenu1Attach.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEntityNew3, Me.mnuEntityEdit3, Me.mnuEditMode1, Me.mnuEntityDuplicate2, Me.mnuEntityRemove1, Me.Separator8, Me.mnuEntityDelete3, Me.Separator9, Me.mnuCustomizeColumns1, Me.mnuAppearances1, Me.Separator1, Me.mnuSort1, Me.mnuGroupBy1, Me.Separator2, Me.mnuExportto1, Me.mnuExportToExcel1, Me.Separator3, Me.mnuPrint1})
        Me.UiContextMenu1Attach.Key = "UiContextMenu1Attach"
        Me.UiContextMenu1Attach.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'UiCommandManagerAttach
        '
        Me.UiCommandManagerAttach.BottomRebar = Me.BottomRebar1
        Me.UiCommandManagerAttach.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBarAttach})
        Me.UiCommandManagerAttach.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuCustomizeColumns, Me.mnuSort, Me.mnuGroupBy, Me.mnuAppearances, Me.mnuExportto, Me.mnuExportToExcel, Me.mnuPrint, Me.mnuEntity, Me.mnuEntityNew, Me.mnuEntityEdit, Me.mnuEntityDelete, Me.mnuEntityDuplicate, Me.mnuSortAscending, Me.mnuSortDescending, Me.mnuBestFitAll, Me.mnuAutoFit, Me.mnuEditColumn, Me.mnuAddColumn, Me.mnuFreeze, Me.mnuEntityRemove, Me.mnuMathSums, Me.mnuCustomizeColumns_save, Me.mnuCustomizeColumns_new, Me.mnuCustomizeColumns_Manager, Me.mnuCustomizeColumns_Customize, Me.mnuFilterRow, Me.mnuEntityBatch, Me.mnuEditMode, Me.mnuShowTotal, Me.mnuEntityBatchPhoto})
        Me.UiCommandManagerAttach.ContainerControl = Me
        Me.UiCommandManagerAttach.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu2Attach, Me.UiContextMenu1Attach})
        Me.UiCommandManagerAttach.EditContextMenu.Key = ""
        Me.UiCommandManagerAttach.Id = New System.Guid("f3e94c51-eb36-43ed-89d2-189857a74545")
        Me.UiCommandManagerAttach.ImageList = Me.ImageList2
        Me.UiCommandManagerAttach.LeftRebar = Me.LeftRebar1
        Me.UiCommandManagerAttach.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.UiCommandManagerAttach.RightRebar = Me.RightRebar1
        Me.UiCommandManagerAttach.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManagerAttach.TopRebar = Me.TopRebarAttach
        Me.UiCommandManagerAttach.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManagerAttach
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'UiCommandBarAttach
        '
        Me.UiCommandBarAttach.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBarAttach.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBarAttach.CommandManager = Me.UiCommandManagerAttach
        Me.UiCommandBarAttach.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEntityNew2, Me.mnuEntityBatch1, Me.mnuEntityBatchPhoto1, Me.Separator15, Me.mnuEntityEdit2, Me.mnuRemove1, Me.mnuEntityDelete2, Me.Separator4, Me.mnuMathSums1, Me.mnuEditColumn2, Me.mnuPrint2})
        Me.UiCommandBarAttach.FullRow = True
        Me.UiCommandBarAttach.ImageList = Me.ImageList2
        Me.UiCommandBarAttach.Key = "UiCommandBarAttach"
        Me.UiCommandBarAttach.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBarAttach.Name = "UiCommandBarAttach"
        Me.UiCommandBarAttach.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.UiCommandBarAttach.RowIndex = 0
        Me.UiCommandBarAttach.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBarAttach.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiCommandBarAttach.Size = New System.Drawing.Size(1085, 28)
        Me.UiCommandBarAttach.Text = "CommandBar1"
        Me.UiCommandBarAttach.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'mnuEntityNew2
        '
        Me.mnuEntityNew2.Key = "mnuEntityNew"
        Me.mnuEntityNew2.Name = "mnuEntityNew2"
        '
        'mnuEntityBatch1
        '
        Me.mnuEntityBatch1.Key = "mnuEntityBatch"
        Me.mnuEntityBatch1.Name = "mnuEntityBatch1"
        '
        'mnuEntityBatchPhoto1
        '
        Me.mnuEntityBatchPhoto1.Key = "mnuEntityBatchPhoto"
        Me.mnuEntityBatchPhoto1.Name = "mnuEntityBatchPhoto1"
        '
        'Separator15
        '
        Me.Separator15.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator15.Key = "Separator"
        Me.Separator15.Name = "Separator15"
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
        'mnuMathSums1
        '
        Me.mnuMathSums1.Key = "mnuMathSums"
        Me.mnuMathSums1.Name = "mnuMathSums1"
        '
        'mnuEditColumn2
        '
        Me.mnuEditColumn2.Key = "mnuEditColumn"
        Me.mnuEditColumn2.Name = "mnuEditColumn2"
        '
        'mnuPrint2
        '
        Me.mnuPrint2.Key = "mnuPrint"
        Me.mnuPrint2.Name = "mnuPrint2"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList2.Images.SetKeyName(0, "Navigation_Back.bmp")
        Me.ImageList2.Images.SetKeyName(1, "Navigation_First.bmp")
        Me.ImageList2.Images.SetKeyName(2, "Navigation_Last.bmp")
        Me.ImageList2.Images.SetKeyName(3, "Navigation_Next.bmp")
        Me.ImageList2.Images.SetKeyName(4, "tb_Design.png")
        Me.ImageList2.Images.SetKeyName(5, "tb_Word.png")
        Me.ImageList2.Images.SetKeyName(6, "tb_Save.png")
        Me.ImageList2.Images.SetKeyName(7, "tb_New.png")
        Me.ImageList2.Images.SetKeyName(8, "tb_Print.png")
        Me.ImageList2.Images.SetKeyName(9, "tb_OpenParent.png")
        Me.ImageList2.Images.SetKeyName(10, "tb_Delete.png")
        Me.ImageList2.Images.SetKeyName(11, "tb_Layout.png")
        Me.ImageList2.Images.SetKeyName(12, "tb_Delete.png")
        Me.ImageList2.Images.SetKeyName(13, "tb_Cancel.png")
        Me.ImageList2.Images.SetKeyName(14, "tb_math.png")
        Me.ImageList2.Images.SetKeyName(15, "spellcheck.png")
        Me.ImageList2.Images.SetKeyName(16, "tb_Refresh.png")
        Me.ImageList2.Images.SetKeyName(17, "tb_Columns.png")
        Me.ImageList2.Images.SetKeyName(18, "tb_sort_descending.png")
        Me.ImageList2.Images.SetKeyName(19, "tb_Group.png")
        Me.ImageList2.Images.SetKeyName(20, "tb_Export.png")
        Me.ImageList2.Images.SetKeyName(21, "tb_Edit.png")
        Me.ImageList2.Images.SetKeyName(22, "layer_remove.png")
        Me.ImageList2.Images.SetKeyName(23, "tb_multiple.png")
        Me.ImageList2.Images.SetKeyName(24, "camera_add.png")
        '
        'mnuCustomizeColumns
        '
        Me.mnuCustomizeColumns.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuCustomizeColumns_save1, Me.Separator12, Me.mnuCustomizeColumns_new1, Me.mnuCustomizeColumns_Manager1, Me.Separator14, Me.mnuCustomizeColumns_Customize1})
        Me.mnuCustomizeColumns.ImageKey = "tb_Columns.png"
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
        Me.mnuSort.ImageKey = "tb_sort_descending.png"
        Me.mnuSort.Key = "mnuSort"
        Me.mnuSort.Name = "mnuSort"
        Me.mnuSort.Text = "Sort..."
        '
        'mnuGroupBy
        '
        Me.mnuGroupBy.ImageKey = "tb_Group.png"
        Me.mnuGroupBy.Key = "mnuGroupBy"
        Me.mnuGroupBy.Name = "mnuGroupBy"
        Me.mnuGroupBy.Text = "Group By..."
        '
        'mnuAppearances
        '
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
        Me.mnuExportToExcel.ImageKey = "tb_Export.png"
        Me.mnuExportToExcel.Key = "mnuExportToExcel"
        Me.mnuExportToExcel.Name = "mnuExportToExcel"
        Me.mnuExportToExcel.Text = "Export To Excel..."
        '
        'mnuPrint
        '
        Me.mnuPrint.ImageKey = "tb_Print.png"
        Me.mnuPrint.Key = "mnuPrint"
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "Print"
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
        Me.mnuEntityNew.ImageKey = "tb_New.png"
        Me.mnuEntityNew.Key = "mnuEntityNew"
        Me.mnuEntityNew.Name = "mnuEntityNew"
        Me.mnuEntityNew.Text = "New Entity"
        '
        'mnuEntityEdit
        '
        Me.mnuEntityEdit.ImageKey = "tb_Edit.png"
        Me.mnuEntityEdit.Key = "mnuEntityEdit"
        Me.mnuEntityEdit.Name = "mnuEntityEdit"
        Me.mnuEntityEdit.Text = "Edit"
        '
        'mnuEntityDelete
        '
        Me.mnuEntityDelete.ImageKey = "tb_Delete.png"
        Me.mnuEntityDelete.Key = "mnuEntityDelete"
        Me.mnuEntityDelete.Name = "mnuEntityDelete"
        Me.mnuEntityDelete.Text = "Delete"
        '
        'mnuEntityDuplicate
        '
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
        Me.mnuEditColumn.ImageKey = "tb_Columns.png"
        Me.mnuEditColumn.Key = "mnuEditColumn"
        Me.mnuEditColumn.Name = "mnuEditColumn"
        Me.mnuEditColumn.Text = "Columns"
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
        Me.mnuEntityRemove.ImageKey = "layer_remove.png"
        Me.mnuEntityRemove.Key = "mnuEntityRemove"
        Me.mnuEntityRemove.Name = "mnuEntityRemove"
        Me.mnuEntityRemove.Text = "Remove"
        '
        'mnuMathSums
        '
        Me.mnuMathSums.ImageKey = "spellcheck.png"
        Me.mnuMathSums.Key = "mnuMathSums"
        Me.mnuMathSums.Name = "mnuMathSums"
        Me.mnuMathSums.Text = "Math"
        '
        'mnuCustomizeColumns_save
        '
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
        Me.mnuCustomizeColumns_Customize.ImageKey = "tb_Columns.png"
        Me.mnuCustomizeColumns_Customize.Key = "mnuCustomizeColumns_Customize"
        Me.mnuCustomizeColumns_Customize.Name = "mnuCustomizeColumns_Customize"
        Me.mnuCustomizeColumns_Customize.Text = "Customize Current Layout..."
        '
        'mnuFilterRow
        '
        Me.mnuFilterRow.Key = "mnuFilterRow"
        Me.mnuFilterRow.Name = "mnuFilterRow"
        Me.mnuFilterRow.Text = "Filter"
        '
        'mnuEntityBatch
        '
        Me.mnuEntityBatch.ImageKey = "tb_multiple.png"
        Me.mnuEntityBatch.Key = "mnuEntityBatch"
        Me.mnuEntityBatch.Name = "mnuEntityBatch"
        Me.mnuEntityBatch.Text = "Add Multiples"
        '
        'mnuEditMode
        '
        Me.mnuEditMode.Key = "mnuEditMode"
        Me.mnuEditMode.Name = "mnuEditMode"
        Me.mnuEditMode.Text = "Edit Mode"
        '
        'mnuShowTotal
        '
        Me.mnuShowTotal.Key = "mnuShowTotal"
        Me.mnuShowTotal.Name = "mnuShowTotal"
        Me.mnuShowTotal.Text = "Show Total"
        '
        'mnuEntityBatchPhoto
        '
        Me.mnuEntityBatchPhoto.ImageIndex = 24
        Me.mnuEntityBatchPhoto.Key = "mnuEntityBatchPhoto"
        Me.mnuEntityBatchPhoto.Name = "mnuEntityBatchPhoto"
        Me.mnuEntityBatchPhoto.Text = "Add Photos...."
        '
        'UiContextMenu2Attach
        '
        Me.UiContextMenu2Attach.CommandManager = Me.UiCommandManagerAttach
        Me.UiContextMenu2Attach.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSortAscending1, Me.mnuSortDescending1, Me.Separator6, Me.mnuBestFitAll1, Me.mnuAutoFit1, Me.Separator7, Me.mnuEditColumn1, Me.mnuAddColumn1, Me.mnuFreeze1, Me.Separator10, Me.mnuShowTotal1})
        Me.UiContextMenu2Attach.Key = "UiContextMenu2Attach"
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
        'Separator10
        '
        Me.Separator10.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator10.Key = "Separator"
        Me.Separator10.Name = "Separator10"
        '
        'mnuShowTotal1
        '
        Me.mnuShowTotal1.Key = "mnuShowTotal"
        Me.mnuShowTotal1.Name = "mnuShowTotal1"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManagerAttach
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManagerAttach
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(0, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'TopRebarAttach
        '
        Me.TopRebarAttach.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBarAttach})
        Me.TopRebarAttach.CommandManager = Me.UiCommandManagerAttach
        Me.TopRebarAttach.Controls.Add(Me.UiCommandBarAttach)
        Me.TopRebarAttach.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebarAttach.Location = New System.Drawing.Point(1, 1)
        Me.TopRebarAttach.Name = "TopRebarAttach"
        Me.TopRebarAttach.Size = New System.Drawing.Size(1085, 28)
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
        'mnuEditMode1
        '
        Me.mnuEditMode1.Key = "mnuEditMode"
        Me.mnuEditMode1.Name = "mnuEditMode1"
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
        Me.Controls.Add(Me.GridEX_CustomTables)
        Me.Controls.Add(Me.TopRebarAttach)
        Me.Name = "usrAttachedToCustomTable"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(1087, 150)
        CType(Me.GridEX_CustomTables, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1Attach, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManagerAttach, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBarAttach, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu2Attach, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebarAttach, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebarAttach.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEX_CustomTables As Janus.Windows.GridEX.GridEX
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents UiContextMenu1Attach As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents UiCommandManagerAttach As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebarAttach As Janus.Windows.UI.CommandBars.UIRebar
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
    Friend WithEvents UiCommandBarAttach As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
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
    Friend WithEvents UiContextMenu2Attach As Janus.Windows.UI.CommandBars.UIContextMenu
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
    Friend WithEvents mnuEntityRemove As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityRemove1 As Janus.Windows.UI.CommandBars.UICommand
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
    Friend WithEvents mnuFilterRow As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityBatch1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator15 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityBatch As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents mnuEditColumn2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEditMode As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEditMode1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMathSums1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuShowTotal As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator10 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuShowTotal1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityBatchPhoto1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEntityBatchPhoto As Janus.Windows.UI.CommandBars.UICommand

End Class
