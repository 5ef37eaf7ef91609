Partial Class usrPowerNotes
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim GridEX_PowerNotes_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrPowerNotes))
        Me.GridEX_PowerNotes = New Janus.Windows.GridEX.GridEX
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.mnuPowerNotesAdd1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesAdd")
        Me.mnuPowerNotesMarkCompleted2 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesMarkCompleted")
        Me.mnuPowerNotesRemove1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesRemove")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPowerNotesMoveUp3 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesMoveUp")
        Me.mnuPowerNotesMoveDown3 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesMoveDown")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPowerNotesConvert1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesConvert")
        Me.Separator7 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPowerNotesPrint1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesPrint")
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuPowerNotesAdd = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesAdd")
        Me.mnuPowerNotesRemove = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesRemove")
        Me.mnuPowerNotesConvert = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesConvert")
        Me.mnuPowerNotesMarkCompleted = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesMarkCompleted")
        Me.mnuPowerNotesMoveUp = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesMoveUp")
        Me.mnuPowerNotesMoveDown = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesMoveDown")
        Me.mnuPowerNotesDeleteCompleted = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesDeleteCompleted")
        Me.mnuPowerNotesShowColumnHeaders = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesShowColumnHeaders")
        Me.mnuPowerNotesPrint = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesPrint")
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuPowerNotesAdd2 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesAdd")
        Me.mnuPowerNotesMarkCompleted1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesMarkCompleted")
        Me.mnuPowerNotesRemove2 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesRemove")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPowerNotesMoveUp1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesMoveUp")
        Me.mnuPowerNotesMoveDown1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesMoveDown")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPowerNotesConvert2 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesConvert")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPowerNotesShowColumnHeaders1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesShowColumnHeaders")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPowerNotesMoveDown2 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesMoveDown")
        Me.mnuPowerNotesMoveUp2 = New Janus.Windows.UI.CommandBars.UICommand("mnuPowerNotesMoveUp")
        CType(Me.GridEX_PowerNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridEX_PowerNotes
        '
        Me.GridEX_PowerNotes.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEX_PowerNotes.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEX_PowerNotes.AllowDrop = True
        Me.GridEX_PowerNotes.ColumnAutoResize = True
        GridEX_PowerNotes_DesignTimeLayout.LayoutString = resources.GetString("GridEX_PowerNotes_DesignTimeLayout.LayoutString")
        Me.GridEX_PowerNotes.DesignTimeLayout = GridEX_PowerNotes_DesignTimeLayout
        Me.GridEX_PowerNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_PowerNotes.EmptyRows = True
        Me.GridEX_PowerNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridEX_PowerNotes.GridLineColor = System.Drawing.Color.IndianRed
        Me.GridEX_PowerNotes.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_PowerNotes.GroupByBoxVisible = False
        Me.GridEX_PowerNotes.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_PowerNotes.Name = "GridEX_PowerNotes"
        Me.GridEX_PowerNotes.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEX_PowerNotes.Size = New System.Drawing.Size(376, 266)
        Me.GridEX_PowerNotes.TabIndex = 9
        Me.GridEX_PowerNotes.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GridEX_PowerNotes)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 22)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(376, 266)
        Me.Panel1.TabIndex = 10
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuPowerNotesAdd, Me.mnuPowerNotesRemove, Me.mnuPowerNotesConvert, Me.mnuPowerNotesMarkCompleted, Me.mnuPowerNotesMoveUp, Me.mnuPowerNotesMoveDown, Me.mnuPowerNotesDeleteCompleted, Me.mnuPowerNotesShowColumnHeaders, Me.mnuPowerNotesPrint})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("7bac8a03-9e5c-4b96-880b-45649b7c108b")
        Me.UiCommandManager1.ImageList = Me.ImageList1
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.UiCommandManager1.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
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
        Me.UiCommandBar1.CommandBarType = Janus.Windows.UI.CommandBars.CommandBarType.MenuBar
        Me.UiCommandBar1.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuPowerNotesAdd1, Me.mnuPowerNotesMarkCompleted2, Me.mnuPowerNotesRemove1, Me.Separator5, Me.mnuPowerNotesMoveUp3, Me.mnuPowerNotesMoveDown3, Me.Separator6, Me.mnuPowerNotesConvert1, Me.Separator7, Me.mnuPowerNotesPrint1})
        Me.UiCommandBar1.CommandsStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
        Me.UiCommandBar1.ImageList = Me.ImageList1
        Me.UiCommandBar1.Key = "CommandBar1"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.LockCommandBar = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.UiCommandBar1.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.Size = New System.Drawing.Size(376, 22)
        Me.UiCommandBar1.Text = "CommandBar1"
        Me.UiCommandBar1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'mnuPowerNotesAdd1
        '
        Me.mnuPowerNotesAdd1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuPowerNotesAdd1.Key = "mnuPowerNotesAdd"
        Me.mnuPowerNotesAdd1.Name = "mnuPowerNotesAdd1"
        '
        'mnuPowerNotesMarkCompleted2
        '
        Me.mnuPowerNotesMarkCompleted2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuPowerNotesMarkCompleted2.Key = "mnuPowerNotesMarkCompleted"
        Me.mnuPowerNotesMarkCompleted2.Name = "mnuPowerNotesMarkCompleted2"
        '
        'mnuPowerNotesRemove1
        '
        Me.mnuPowerNotesRemove1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuPowerNotesRemove1.Key = "mnuPowerNotesRemove"
        Me.mnuPowerNotesRemove1.Name = "mnuPowerNotesRemove1"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.SeparatorItem
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'mnuPowerNotesMoveUp3
        '
        Me.mnuPowerNotesMoveUp3.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuPowerNotesMoveUp3.Key = "mnuPowerNotesMoveUp"
        Me.mnuPowerNotesMoveUp3.Name = "mnuPowerNotesMoveUp3"
        '
        'mnuPowerNotesMoveDown3
        '
        Me.mnuPowerNotesMoveDown3.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuPowerNotesMoveDown3.Key = "mnuPowerNotesMoveDown"
        Me.mnuPowerNotesMoveDown3.Name = "mnuPowerNotesMoveDown3"
        '
        'Separator6
        '
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.SeparatorItem
        Me.Separator6.Key = "Separator"
        Me.Separator6.Name = "Separator6"
        '
        'mnuPowerNotesConvert1
        '
        Me.mnuPowerNotesConvert1.Key = "mnuPowerNotesConvert"
        Me.mnuPowerNotesConvert1.Name = "mnuPowerNotesConvert1"
        '
        'Separator7
        '
        Me.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.SeparatorItem
        Me.Separator7.Key = "Separator"
        Me.Separator7.Name = "Separator7"
        '
        'mnuPowerNotesPrint1
        '
        Me.mnuPowerNotesPrint1.Key = "mnuPowerNotesPrint"
        Me.mnuPowerNotesPrint1.Name = "mnuPowerNotesPrint1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "print.bmp")
        '
        'mnuPowerNotesAdd
        '
        Me.mnuPowerNotesAdd.ImageIndex = 0
        Me.mnuPowerNotesAdd.Key = "mnuPowerNotesAdd"
        Me.mnuPowerNotesAdd.Name = "mnuPowerNotesAdd"
        Me.mnuPowerNotesAdd.Text = "Add"
        Me.mnuPowerNotesAdd.ToolTipText = "Add new note"
        '
        'mnuPowerNotesRemove
        '
        Me.mnuPowerNotesRemove.ImageIndex = 1
        Me.mnuPowerNotesRemove.Key = "mnuPowerNotesRemove"
        Me.mnuPowerNotesRemove.Name = "mnuPowerNotesRemove"
        Me.mnuPowerNotesRemove.Text = "Remove"
        Me.mnuPowerNotesRemove.ToolTipText = "Remove note"
        '
        'mnuPowerNotesConvert
        '
        Me.mnuPowerNotesConvert.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuPowerNotesConvert.ImageIndex = 2
        Me.mnuPowerNotesConvert.Key = "mnuPowerNotesConvert"
        Me.mnuPowerNotesConvert.Name = "mnuPowerNotesConvert"
        Me.mnuPowerNotesConvert.Text = "Convert"
        Me.mnuPowerNotesConvert.ToolTipText = "Convert to activity"
        '
        'mnuPowerNotesMarkCompleted
        '
        Me.mnuPowerNotesMarkCompleted.ImageIndex = 3
        Me.mnuPowerNotesMarkCompleted.Key = "mnuPowerNotesMarkCompleted"
        Me.mnuPowerNotesMarkCompleted.Name = "mnuPowerNotesMarkCompleted"
        Me.mnuPowerNotesMarkCompleted.Text = "Mark as Cleared"
        Me.mnuPowerNotesMarkCompleted.ToolTipText = "Mark Completed"
        '
        'mnuPowerNotesMoveUp
        '
        Me.mnuPowerNotesMoveUp.ImageIndex = 4
        Me.mnuPowerNotesMoveUp.Key = "mnuPowerNotesMoveUp"
        Me.mnuPowerNotesMoveUp.Name = "mnuPowerNotesMoveUp"
        Me.mnuPowerNotesMoveUp.Text = "Move Up"
        Me.mnuPowerNotesMoveUp.ToolTipText = "Move up"
        '
        'mnuPowerNotesMoveDown
        '
        Me.mnuPowerNotesMoveDown.ImageIndex = 5
        Me.mnuPowerNotesMoveDown.Key = "mnuPowerNotesMoveDown"
        Me.mnuPowerNotesMoveDown.Name = "mnuPowerNotesMoveDown"
        Me.mnuPowerNotesMoveDown.Text = "Move Down"
        Me.mnuPowerNotesMoveDown.ToolTipText = "Move Down"
        '
        'mnuPowerNotesDeleteCompleted
        '
        Me.mnuPowerNotesDeleteCompleted.Key = "mnuPowerNotesDeleteCompleted"
        Me.mnuPowerNotesDeleteCompleted.Name = "mnuPowerNotesDeleteCompleted"
        Me.mnuPowerNotesDeleteCompleted.Text = "Delete Completed Items"
        Me.mnuPowerNotesDeleteCompleted.ToolTipText = "Delete Completed Items"
        '
        'mnuPowerNotesShowColumnHeaders
        '
        Me.mnuPowerNotesShowColumnHeaders.Key = "mnuPowerNotesShowColumnHeaders"
        Me.mnuPowerNotesShowColumnHeaders.Name = "mnuPowerNotesShowColumnHeaders"
        Me.mnuPowerNotesShowColumnHeaders.Text = "Show Column Headers"
        Me.mnuPowerNotesShowColumnHeaders.ToolTipText = "Show Column Headers"
        '
        'mnuPowerNotesPrint
        '
        Me.mnuPowerNotesPrint.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuPowerNotesPrint.ImageIndex = 6
        Me.mnuPowerNotesPrint.Key = "mnuPowerNotesPrint"
        Me.mnuPowerNotesPrint.Name = "mnuPowerNotesPrint"
        Me.mnuPowerNotesPrint.Text = "Print"
        Me.mnuPowerNotesPrint.ToolTipText = "Print Power Notes"
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuPowerNotesAdd2, Me.mnuPowerNotesMarkCompleted1, Me.mnuPowerNotesRemove2, Me.Separator1, Me.mnuPowerNotesMoveUp1, Me.mnuPowerNotesMoveDown1, Me.Separator2, Me.mnuPowerNotesConvert2, Me.Separator3, Me.mnuPowerNotesShowColumnHeaders1})
        Me.UiContextMenu1.Key = "ContextMenu1"
        '
        'mnuPowerNotesAdd2
        '
        Me.mnuPowerNotesAdd2.Key = "mnuPowerNotesAdd"
        Me.mnuPowerNotesAdd2.Name = "mnuPowerNotesAdd2"
        '
        'mnuPowerNotesMarkCompleted1
        '
        Me.mnuPowerNotesMarkCompleted1.Key = "mnuPowerNotesMarkCompleted"
        Me.mnuPowerNotesMarkCompleted1.Name = "mnuPowerNotesMarkCompleted1"
        '
        'mnuPowerNotesRemove2
        '
        Me.mnuPowerNotesRemove2.Key = "mnuPowerNotesRemove"
        Me.mnuPowerNotesRemove2.Name = "mnuPowerNotesRemove2"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.SeparatorItem
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuPowerNotesMoveUp1
        '
        Me.mnuPowerNotesMoveUp1.Key = "mnuPowerNotesMoveUp"
        Me.mnuPowerNotesMoveUp1.Name = "mnuPowerNotesMoveUp1"
        '
        'mnuPowerNotesMoveDown1
        '
        Me.mnuPowerNotesMoveDown1.Key = "mnuPowerNotesMoveDown"
        Me.mnuPowerNotesMoveDown1.Name = "mnuPowerNotesMoveDown1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.SeparatorItem
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuPowerNotesConvert2
        '
        Me.mnuPowerNotesConvert2.Key = "mnuPowerNotesConvert"
        Me.mnuPowerNotesConvert2.Name = "mnuPowerNotesConvert2"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.SeparatorItem
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuPowerNotesShowColumnHeaders1
        '
        Me.mnuPowerNotesShowColumnHeaders1.Key = "mnuPowerNotesShowColumnHeaders"
        Me.mnuPowerNotesShowColumnHeaders1.Name = "mnuPowerNotesShowColumnHeaders1"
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
        Me.TopRebar1.Size = New System.Drawing.Size(376, 22)
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.SeparatorItem
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'mnuPowerNotesMoveDown2
        '
        Me.mnuPowerNotesMoveDown2.Key = "mnuPowerNotesMoveDown"
        Me.mnuPowerNotesMoveDown2.Name = "mnuPowerNotesMoveDown2"
        '
        'mnuPowerNotesMoveUp2
        '
        Me.mnuPowerNotesMoveUp2.Key = "mnuPowerNotesMoveUp"
        Me.mnuPowerNotesMoveUp2.Name = "mnuPowerNotesMoveUp2"
        '
        'usrPowerNotes
        '
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "usrPowerNotes"
        Me.Size = New System.Drawing.Size(376, 288)
        CType(Me.GridEX_PowerNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GridEX_PowerNotes As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuPowerNotesAdd As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesRemove As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesConvert As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesAdd1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesRemove1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesConvert1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesMarkCompleted As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesMoveUp As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesMoveDown As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesDeleteCompleted As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuPowerNotesAdd2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesMarkCompleted1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesConvert2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesRemove2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesMoveUp1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesMoveDown1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesMoveDown2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesMoveUp2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesMoveUp3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesMoveDown3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesMarkCompleted2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesShowColumnHeaders As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator7 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesPrint1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPowerNotesShowColumnHeaders1 As Janus.Windows.UI.CommandBars.UICommand
End Class
