<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrOpportunityProducts
    Inherits System.Windows.Forms.UserControl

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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridEX_LineItems_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrOpportunityProducts))
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.UiCommandBar1 = New Janus.Windows.UI.CommandBars.UICommandBar()
        Me.mnu_add1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAdd")
        Me.mnu_addBlank1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAddBlank")
        Me.mnuEdit1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.mnu_remove1 = New Janus.Windows.UI.CommandBars.UICommand("mnuRemove")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuMoveDown2 = New Janus.Windows.UI.CommandBars.UICommand("mnuMoveDown")
        Me.mnuMoveUp2 = New Janus.Windows.UI.CommandBars.UICommand("mnuMoveUp")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuCustomizeColumns2 = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns")
        Me.mnuDocuments1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDocuments")
        Me.mnuAdd = New Janus.Windows.UI.CommandBars.UICommand("mnuAdd")
        Me.mnuAddBlank = New Janus.Windows.UI.CommandBars.UICommand("mnuAddBlank")
        Me.mnuEdit = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.mnuRemove = New Janus.Windows.UI.CommandBars.UICommand("mnuRemove")
        Me.mnuMoveDown = New Janus.Windows.UI.CommandBars.UICommand("mnuMoveDown")
        Me.mnuMoveUp = New Janus.Windows.UI.CommandBars.UICommand("mnuMoveUp")
        Me.mnuCustomizeColumns = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns")
        Me.mnuCustomizeList = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeList")
        Me.mnuDisplayNewRowTop = New Janus.Windows.UI.CommandBars.UICommand("mnuDisplayNewRowTop")
        Me.mnuDisplayNewRowBottom = New Janus.Windows.UI.CommandBars.UICommand("mnuDisplayNewRowBottom")
        Me.mnuHideNewRow = New Janus.Windows.UI.CommandBars.UICommand("mnuHideNewRow")
        Me.mnuDisplayColumnHeaders = New Janus.Windows.UI.CommandBars.UICommand("mnuDisplayColumnHeaders")
        Me.mnuDocuments = New Janus.Windows.UI.CommandBars.UICommand("mnuDocuments")
        Me.mnuEditColumn = New Janus.Windows.UI.CommandBars.UICommand("mnuEditColumn")
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.mnuAdd1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAdd")
        Me.mnuAddBlank1 = New Janus.Windows.UI.CommandBars.UICommand("mnuAddBlank")
        Me.mnuRemove1 = New Janus.Windows.UI.CommandBars.UICommand("mnuRemove")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuMoveDown1 = New Janus.Windows.UI.CommandBars.UICommand("mnuMoveDown")
        Me.mnuMoveUp1 = New Janus.Windows.UI.CommandBars.UICommand("mnuMoveUp")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuCustomizeColumns1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCustomizeColumns")
        Me.UiContextMenu2 = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.mnuEditColumn1 = New Janus.Windows.UI.CommandBars.UICommand("mnuEditColumn")
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.GridEX_LineItems = New Janus.Windows.GridEX.GridEX()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        CType(Me.GridEX_LineItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.AlwaysShowFullMenus = True
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuAdd, Me.mnuAddBlank, Me.mnuEdit, Me.mnuRemove, Me.mnuMoveDown, Me.mnuMoveUp, Me.mnuCustomizeColumns, Me.mnuCustomizeList, Me.mnuDisplayNewRowTop, Me.mnuDisplayNewRowBottom, Me.mnuHideNewRow, Me.mnuDisplayColumnHeaders, Me.mnuDocuments, Me.mnuEditColumn})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1, Me.UiContextMenu2})
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("f11f38b1-1aae-43b7-a892-c6c52cbdfdeb")
        Me.UiCommandManager1.ImageList = Me.imgMenu
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.LockCommandBars = True
        Me.UiCommandManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.UiCommandManager1.OfficeCustomColor = System.Drawing.Color.White
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.ShowShadowUnderMenus = False
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.VS2005
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 195)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(719, 0)
        '
        'UiCommandBar1
        '
        Me.UiCommandBar1.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar1.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnu_add1, Me.mnu_addBlank1, Me.mnuEdit1, Me.mnu_remove1, Me.Separator1, Me.mnuMoveDown2, Me.mnuMoveUp2, Me.Separator2, Me.mnuCustomizeColumns2, Me.mnuDocuments1})
        Me.UiCommandBar1.FullRow = True
        Me.UiCommandBar1.Key = "CommandBar1"
        Me.UiCommandBar1.Location = New System.Drawing.Point(0, 0)
        Me.UiCommandBar1.Name = "UiCommandBar1"
        Me.UiCommandBar1.RowIndex = 0
        Me.UiCommandBar1.Size = New System.Drawing.Size(719, 28)
        Me.UiCommandBar1.Text = "CommandBar1"
        Me.UiCommandBar1.VisualStyle = Janus.Windows.UI.VisualStyle.VS2005
        '
        'mnu_add1
        '
        Me.mnu_add1.Key = "mnuAdd"
        Me.mnu_add1.Name = "mnu_add1"
        '
        'mnu_addBlank1
        '
        Me.mnu_addBlank1.Key = "mnuAddBlank"
        Me.mnu_addBlank1.Name = "mnu_addBlank1"
        '
        'mnuEdit1
        '
        Me.mnuEdit1.Key = "mnuEdit"
        Me.mnuEdit1.Name = "mnuEdit1"
        '
        'mnu_remove1
        '
        Me.mnu_remove1.Key = "mnuRemove"
        Me.mnu_remove1.Name = "mnu_remove1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuMoveDown2
        '
        Me.mnuMoveDown2.Key = "mnuMoveDown"
        Me.mnuMoveDown2.Name = "mnuMoveDown2"
        '
        'mnuMoveUp2
        '
        Me.mnuMoveUp2.Key = "mnuMoveUp"
        Me.mnuMoveUp2.Name = "mnuMoveUp2"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'mnuCustomizeColumns2
        '
        Me.mnuCustomizeColumns2.Key = "mnuCustomizeColumns"
        Me.mnuCustomizeColumns2.Name = "mnuCustomizeColumns2"
        '
        'mnuDocuments1
        '
        Me.mnuDocuments1.Key = "mnuDocuments"
        Me.mnuDocuments1.Name = "mnuDocuments1"
        '
        'mnuAdd
        '
        Me.mnuAdd.ImageKey = "tb_New.png"
        Me.mnuAdd.Key = "mnuAdd"
        Me.mnuAdd.Name = "mnuAdd"
        Me.mnuAdd.Text = "Add"
        '
        'mnuAddBlank
        '
        Me.mnuAddBlank.ImageKey = "tb_New.png"
        Me.mnuAddBlank.Key = "mnuAddBlank"
        Me.mnuAddBlank.Name = "mnuAddBlank"
        Me.mnuAddBlank.Text = "Add Blank"
        '
        'mnuEdit
        '
        Me.mnuEdit.ImageKey = "tb_Edit.png"
        Me.mnuEdit.Key = "mnuEdit"
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Text = "Edit"
        '
        'mnuRemove
        '
        Me.mnuRemove.ImageKey = "tb_Delete.png"
        Me.mnuRemove.Key = "mnuRemove"
        Me.mnuRemove.Name = "mnuRemove"
        Me.mnuRemove.Text = "Remove"
        '
        'mnuMoveDown
        '
        Me.mnuMoveDown.ImageKey = "arrow_down.png"
        Me.mnuMoveDown.Key = "mnuMoveDown"
        Me.mnuMoveDown.Name = "mnuMoveDown"
        Me.mnuMoveDown.Text = "Move Down"
        '
        'mnuMoveUp
        '
        Me.mnuMoveUp.ImageKey = "arrow_up.png"
        Me.mnuMoveUp.Key = "mnuMoveUp"
        Me.mnuMoveUp.Name = "mnuMoveUp"
        Me.mnuMoveUp.Text = "Move Up"
        '
        'mnuCustomizeColumns
        '
        Me.mnuCustomizeColumns.ImageKey = "tb_Fields.png"
        Me.mnuCustomizeColumns.Key = "mnuCustomizeColumns"
        Me.mnuCustomizeColumns.Name = "mnuCustomizeColumns"
        Me.mnuCustomizeColumns.Text = "Columns"
        '
        'mnuCustomizeList
        '
        Me.mnuCustomizeList.Key = "mnuCustomizeList"
        Me.mnuCustomizeList.Name = "mnuCustomizeList"
        Me.mnuCustomizeList.Text = "Customize List"
        '
        'mnuDisplayNewRowTop
        '
        Me.mnuDisplayNewRowTop.Key = "mnuDisplayNewRowTop"
        Me.mnuDisplayNewRowTop.Name = "mnuDisplayNewRowTop"
        Me.mnuDisplayNewRowTop.Text = "Display New Row Top"
        '
        'mnuDisplayNewRowBottom
        '
        Me.mnuDisplayNewRowBottom.Key = "mnuDisplayNewRowBottom"
        Me.mnuDisplayNewRowBottom.Name = "mnuDisplayNewRowBottom"
        Me.mnuDisplayNewRowBottom.Text = "Display New Row Bottom"
        '
        'mnuHideNewRow
        '
        Me.mnuHideNewRow.Key = "mnuHideNewRow"
        Me.mnuHideNewRow.Name = "mnuHideNewRow"
        Me.mnuHideNewRow.Text = "Hide New Row"
        '
        'mnuDisplayColumnHeaders
        '
        Me.mnuDisplayColumnHeaders.Key = "mnuDisplayColumnHeaders"
        Me.mnuDisplayColumnHeaders.Name = "mnuDisplayColumnHeaders"
        Me.mnuDisplayColumnHeaders.Text = "Display Column Headers"
        '
        'mnuDocuments
        '
        Me.mnuDocuments.ImageKey = "tb_Word.png"
        Me.mnuDocuments.Key = "mnuDocuments"
        Me.mnuDocuments.Name = "mnuDocuments"
        Me.mnuDocuments.Text = "Documents"
        '
        'mnuEditColumn
        '
        Me.mnuEditColumn.ImageIndex = 0
        Me.mnuEditColumn.Key = "mnuEditColumn"
        Me.mnuEditColumn.Name = "mnuEditColumn"
        Me.mnuEditColumn.Text = "Edit Column"
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuAdd1, Me.mnuAddBlank1, Me.mnuRemove1, Me.Separator3, Me.mnuMoveDown1, Me.mnuMoveUp1, Me.Separator4, Me.mnuCustomizeColumns1})
        Me.UiContextMenu1.Key = "ContextMenu1"
        '
        'mnuAdd1
        '
        Me.mnuAdd1.Key = "mnuAdd"
        Me.mnuAdd1.Name = "mnuAdd1"
        '
        'mnuAddBlank1
        '
        Me.mnuAddBlank1.Key = "mnuAddBlank"
        Me.mnuAddBlank1.Name = "mnuAddBlank1"
        '
        'mnuRemove1
        '
        Me.mnuRemove1.Key = "mnuRemove"
        Me.mnuRemove1.Name = "mnuRemove1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuMoveDown1
        '
        Me.mnuMoveDown1.Key = "mnuMoveDown"
        Me.mnuMoveDown1.Name = "mnuMoveDown1"
        '
        'mnuMoveUp1
        '
        Me.mnuMoveUp1.Key = "mnuMoveUp"
        Me.mnuMoveUp1.Name = "mnuMoveUp1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'mnuCustomizeColumns1
        '
        Me.mnuCustomizeColumns1.Key = "mnuCustomizeColumns"
        Me.mnuCustomizeColumns1.Name = "mnuCustomizeColumns1"
        '
        'UiContextMenu2
        '
        Me.UiContextMenu2.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu2.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuEditColumn1})
        Me.UiContextMenu2.Key = "ContextMenu2"
        '
        'mnuEditColumn1
        '
        Me.mnuEditColumn1.Key = "mnuEditColumn"
        Me.mnuEditColumn1.Name = "mnuEditColumn1"
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "tb_Fields.png")
        Me.imgMenu.Images.SetKeyName(1, "tb_Print.png")
        Me.imgMenu.Images.SetKeyName(2, "tb_Save.png")
        Me.imgMenu.Images.SetKeyName(3, "tb_Refresh.png")
        Me.imgMenu.Images.SetKeyName(4, "tb_New.png")
        Me.imgMenu.Images.SetKeyName(5, "tb_Duplicate.png")
        Me.imgMenu.Images.SetKeyName(6, "tb_Edit.png")
        Me.imgMenu.Images.SetKeyName(7, "tb_Delete.png")
        Me.imgMenu.Images.SetKeyName(8, "arrow_down.png")
        Me.imgMenu.Images.SetKeyName(9, "arrow_up.png")
        Me.imgMenu.Images.SetKeyName(10, "tb_Word.png")
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 28)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 167)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(719, 28)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 167)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiCommandBar1})
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Controls.Add(Me.UiCommandBar1)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(719, 28)
        '
        'GridEX_LineItems
        '
        Me.GridEX_LineItems.ColumnAutoResize = True
        GridEX_LineItems_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.GridEX_LineItems.DesignTimeLayout = GridEX_LineItems_DesignTimeLayout
        Me.GridEX_LineItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_LineItems.GroupByBoxVisible = False
        Me.GridEX_LineItems.Location = New System.Drawing.Point(0, 28)
        Me.GridEX_LineItems.Name = "GridEX_LineItems"
        Me.GridEX_LineItems.Size = New System.Drawing.Size(719, 167)
        Me.GridEX_LineItems.TabIndex = 4
        Me.GridEX_LineItems.VisualStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        '
        'usrOpportunityProducts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridEX_LineItems)
        Me.Controls.Add(Me.LeftRebar1)
        Me.Controls.Add(Me.RightRebar1)
        Me.Controls.Add(Me.TopRebar1)
        Me.Controls.Add(Me.BottomRebar1)
        Me.Name = "usrOpportunityProducts"
        Me.Size = New System.Drawing.Size(719, 195)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.GridEX_LineItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiCommandBar1 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents mnu_add1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_addBlank1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_remove1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAdd As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAddBlank As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuRemove As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents GridEX_LineItems As Janus.Windows.GridEX.GridEX
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuMoveDown As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMoveUp As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomizeColumns As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomizeList As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDisplayNewRowTop As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDisplayNewRowBottom As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuHideNewRow As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDisplayColumnHeaders As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuAdd1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuAddBlank1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuRemove1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMoveDown1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMoveUp1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomizeColumns1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMoveDown2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMoveUp2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCustomizeColumns2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents mnuDocuments As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocuments1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEdit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEditColumn As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu2 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuEditColumn1 As Janus.Windows.UI.CommandBars.UICommand

End Class
