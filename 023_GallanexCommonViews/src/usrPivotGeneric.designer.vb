<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrPivotGeneric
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
    'It must be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents mnuSave2 As Janus.Windows.UI.CommandBars.UICommand
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrPivotGeneric))
        Me.mnuSave2 = New Janus.Windows.UI.CommandBars.UICommand("mnuSave")
        Me.UiCommandManagerPivot = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiToolbarPivot = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.mnuNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuDesign1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDesign")
        Me.mnuDuplicate1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDuplicate")
        Me.mnuLayoutDropDown1 = New Janus.Windows.UI.CommandBars.UICommand("mnuLayoutDropDown")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuExport1 = New Janus.Windows.UI.CommandBars.UICommand("mnuExport")
        Me.mnuPrint1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuNew = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuSave = New Janus.Windows.UI.CommandBars.UICommand("mnuSave")
        Me.mnuDuplicate = New Janus.Windows.UI.CommandBars.UICommand("mnuDuplicate")
        Me.mnuDesign = New Janus.Windows.UI.CommandBars.UICommand("mnuDesign")
        Me.mnuPrint = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuToolbar = New Janus.Windows.UI.CommandBars.UICommand("mnuToolbar")
        Me.mnuExport = New Janus.Windows.UI.CommandBars.UICommand("mnuExport")
        Me.mnuOpen = New Janus.Windows.UI.CommandBars.UICommand("mnuOpen")
        Me.mnuLayoutDropDown = New Janus.Windows.UI.CommandBars.UICommand("mnuLayoutDropDown")
        Me.ContextMenuPivot = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuNew2 = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuOpen1 = New Janus.Windows.UI.CommandBars.UICommand("mnuOpen")
        Me.mnuDesign2 = New Janus.Windows.UI.CommandBars.UICommand("mnuDesign")
        Me.mnuDuplicate2 = New Janus.Windows.UI.CommandBars.UICommand("mnuDuplicate")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPrint2 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuExport2 = New Janus.Windows.UI.CommandBars.UICommand("mnuExport")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuToolbar2 = New Janus.Windows.UI.CommandBars.UICommand("mnuToolbar")
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebarPivot = New Janus.Windows.UI.CommandBars.UIRebar
        Me.PivotGridControl1 = New DevExpress.XtraPivotGrid.PivotGridControl
        CType(Me.UiCommandManagerPivot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiToolbarPivot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuPivot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebarPivot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebarPivot.SuspendLayout()
        CType(Me.PivotGridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuSave2
        '
        Me.mnuSave2.Key = "mnuSave"
        Me.mnuSave2.Name = "mnuSave2"
        '
        'UiCommandManagerPivot
        '
        Me.UiCommandManagerPivot.BottomRebar = Me.BottomRebar1
        Me.UiCommandManagerPivot.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiToolbarPivot})
        Me.UiCommandManagerPivot.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNew, Me.mnuSave, Me.mnuDuplicate, Me.mnuDesign, Me.mnuPrint, Me.mnuToolbar, Me.mnuExport, Me.mnuOpen, Me.mnuLayoutDropDown})
        Me.UiCommandManagerPivot.ContainerControl = Me
        Me.UiCommandManagerPivot.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.ContextMenuPivot})
        Me.UiCommandManagerPivot.EditContextMenu.Key = ""
        Me.UiCommandManagerPivot.Id = New System.Guid("942dccc3-33f3-425f-abf0-a3ff38ae31e2")
        Me.UiCommandManagerPivot.ImageList = Me.imgMenu
        Me.UiCommandManagerPivot.LeftRebar = Me.LeftRebar1
        Me.UiCommandManagerPivot.OfficeColorScheme = CType(4, Janus.Windows.UI.OfficeColorScheme)
        Me.UiCommandManagerPivot.OfficeCustomColor = System.Drawing.Color.White
        Me.UiCommandManagerPivot.RightRebar = Me.RightRebar1
        Me.UiCommandManagerPivot.TopRebar = Me.TopRebarPivot
        Me.UiCommandManagerPivot.VisualStyle = CType(2, Janus.Windows.UI.VisualStyle)
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManagerPivot
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 200)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(600, 0)
        '
        'UiToolbarPivot
        '
        Me.UiToolbarPivot.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiToolbarPivot.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiToolbarPivot.AllowMerge = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiToolbarPivot.CommandManager = Me.UiCommandManagerPivot
        Me.UiToolbarPivot.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNew1, Me.mnuDesign1, Me.mnuDuplicate1, Me.mnuLayoutDropDown1, Me.Separator5, Me.mnuExport1, Me.mnuPrint1})
        Me.UiToolbarPivot.CommandsStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.UiToolbarPivot.FullRow = True
        Me.UiToolbarPivot.Key = "UiToolbarPivot"
        Me.UiToolbarPivot.Location = New System.Drawing.Point(0, 0)
        Me.UiToolbarPivot.LockCommandBar = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiToolbarPivot.Name = "UiToolbarPivot"
        Me.UiToolbarPivot.OfficeColorScheme = CType(4, Janus.Windows.UI.OfficeColorScheme)
        Me.UiToolbarPivot.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.UiToolbarPivot.RowIndex = 0
        Me.UiToolbarPivot.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiToolbarPivot.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiToolbarPivot.Size = New System.Drawing.Size(600, 28)
        Me.UiToolbarPivot.Text = "Chart Toolbar"
        Me.UiToolbarPivot.VisualStyle = CType(6, Janus.Windows.UI.VisualStyle)
        '
        'mnuNew1
        '
        Me.mnuNew1.Key = "mnuNew"
        Me.mnuNew1.Name = "mnuNew1"
        '
        'mnuDesign1
        '
        Me.mnuDesign1.Key = "mnuDesign"
        Me.mnuDesign1.Name = "mnuDesign1"
        Me.mnuDesign1.Text = "Design"
        '
        'mnuDuplicate1
        '
        Me.mnuDuplicate1.Key = "mnuDuplicate"
        Me.mnuDuplicate1.Name = "mnuDuplicate1"
        '
        'mnuLayoutDropDown1
        '
        Me.mnuLayoutDropDown1.Key = "mnuLayoutDropDown"
        Me.mnuLayoutDropDown1.Name = "mnuLayoutDropDown1"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'mnuExport1
        '
        Me.mnuExport1.Key = "mnuExport"
        Me.mnuExport1.Name = "mnuExport1"
        '
        'mnuPrint1
        '
        Me.mnuPrint1.Key = "mnuPrint"
        Me.mnuPrint1.Name = "mnuPrint1"
        '
        'mnuNew
        '
        Me.mnuNew.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
        Me.mnuNew.ImageKey = "tb_Pivot.png"
        Me.mnuNew.Key = "mnuNew"
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Text = "New Pivot Table"
        Me.mnuNew.ToolTipText = "Create a new pivot layout"
        '
        'mnuSave
        '
        Me.mnuSave.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
        Me.mnuSave.Key = "mnuSave"
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Text = "Save"
        Me.mnuSave.ToolTipText = "Save the exisitng pivot layout"
        '
        'mnuDuplicate
        '
        Me.mnuDuplicate.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
        Me.mnuDuplicate.ImageKey = "tb_Duplicate.png"
        Me.mnuDuplicate.Key = "mnuDuplicate"
        Me.mnuDuplicate.Name = "mnuDuplicate"
        Me.mnuDuplicate.Text = "Duplicate"
        Me.mnuDuplicate.ToolTipText = "Duplicate the current pivot"
        '
        'mnuDesign
        '
        Me.mnuDesign.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
        Me.mnuDesign.ImageKey = "tb_Edit.png"
        Me.mnuDesign.Key = "mnuDesign"
        Me.mnuDesign.Name = "mnuDesign"
        Me.mnuDesign.Text = "Design..."
        Me.mnuDesign.ToolTipText = "Edit the current pivot layout"
        '
        'mnuPrint
        '
        Me.mnuPrint.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuPrint.ImageKey = "tb_Print.png"
        Me.mnuPrint.Key = "mnuPrint"
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "Print"
        Me.mnuPrint.ToolTipText = "Print the pivot table"
        '
        'mnuToolbar
        '
        Me.mnuToolbar.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuToolbar.Key = "mnuToolbar"
        Me.mnuToolbar.Name = "mnuToolbar"
        Me.mnuToolbar.Text = "Hide Toolbar"
        Me.mnuToolbar.ToolTipText = "Hide or show the toolbar"
        '
        'mnuExport
        '
        Me.mnuExport.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuExport.ImageKey = "tb_PDF.png"
        Me.mnuExport.Key = "mnuExport"
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Text = "Export"
        Me.mnuExport.ToolTipText = "Export to PDF"
        '
        'mnuOpen
        '
        Me.mnuOpen.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.mnuOpen.ImageKey = "open-icon.png"
        Me.mnuOpen.Key = "mnuOpen"
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Text = "Open"
        Me.mnuOpen.ToolTipText = "Open a pivot layout"
        '
        'mnuLayoutDropDown
        '
        Me.mnuLayoutDropDown.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
        Me.mnuLayoutDropDown.CommandType = Janus.Windows.UI.CommandBars.CommandType.ComboBoxCommand
        Me.mnuLayoutDropDown.ControlWidth = 250
        Me.mnuLayoutDropDown.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[True]
        Me.mnuLayoutDropDown.Key = "mnuLayoutDropDown"
        Me.mnuLayoutDropDown.Name = "mnuLayoutDropDown"
        Me.mnuLayoutDropDown.ShowTextInContainers = Janus.Windows.UI.InheritableBoolean.[True]
        Me.mnuLayoutDropDown.Text = "Select:"
        Me.mnuLayoutDropDown.ToolTipText = "Select a pivot table"
        '
        'ContextMenuPivot
        '
        Me.ContextMenuPivot.CommandManager = Me.UiCommandManagerPivot
        Me.ContextMenuPivot.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNew2, Me.mnuOpen1, Me.mnuDesign2, Me.mnuSave2, Me.mnuDuplicate2, Me.Separator3, Me.mnuPrint2, Me.mnuExport2, Me.Separator4, Me.mnuToolbar2})
        Me.ContextMenuPivot.Key = "ContextMenuPivot"
        '
        'mnuNew2
        '
        Me.mnuNew2.Key = "mnuNew"
        Me.mnuNew2.Name = "mnuNew2"
        '
        'mnuOpen1
        '
        Me.mnuOpen1.Key = "mnuOpen"
        Me.mnuOpen1.Name = "mnuOpen1"
        '
        'mnuDesign2
        '
        Me.mnuDesign2.Key = "mnuDesign"
        Me.mnuDesign2.Name = "mnuDesign2"
        '
        'mnuDuplicate2
        '
        Me.mnuDuplicate2.Key = "mnuDuplicate"
        Me.mnuDuplicate2.Name = "mnuDuplicate2"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuPrint2
        '
        Me.mnuPrint2.Key = "mnuPrint"
        Me.mnuPrint2.Name = "mnuPrint2"
        '
        'mnuExport2
        '
        Me.mnuExport2.Key = "mnuExport"
        Me.mnuExport2.Name = "mnuExport2"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'mnuToolbar2
        '
        Me.mnuToolbar2.Key = "mnuToolbar"
        Me.mnuToolbar2.Name = "mnuToolbar2"
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "tb_Chart.png")
        Me.imgMenu.Images.SetKeyName(1, "tb_Fields.png")
        Me.imgMenu.Images.SetKeyName(2, "tb_Print.png")
        Me.imgMenu.Images.SetKeyName(3, "tb_Save.png")
        Me.imgMenu.Images.SetKeyName(4, "tb_Refresh.png")
        Me.imgMenu.Images.SetKeyName(5, "open-icon.png")
        Me.imgMenu.Images.SetKeyName(6, "tb_Toolbar.png")
        Me.imgMenu.Images.SetKeyName(7, "tb_SidePanelLeft.png")
        Me.imgMenu.Images.SetKeyName(8, "tb_New.png")
        Me.imgMenu.Images.SetKeyName(9, "tb_Duplicate.png")
        Me.imgMenu.Images.SetKeyName(10, "tb_Edit.png")
        Me.imgMenu.Images.SetKeyName(11, "tb_Design.png")
        Me.imgMenu.Images.SetKeyName(12, "tb_Pivot.png")
        Me.imgMenu.Images.SetKeyName(13, "tb_Export.png")
        Me.imgMenu.Images.SetKeyName(14, "tb_PDF.png")
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManagerPivot
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 28)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 172)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManagerPivot
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(600, 28)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 172)
        '
        'TopRebarPivot
        '
        Me.TopRebarPivot.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiToolbarPivot})
        Me.TopRebarPivot.CommandManager = Me.UiCommandManagerPivot
        Me.TopRebarPivot.Controls.Add(Me.UiToolbarPivot)
        Me.TopRebarPivot.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebarPivot.Location = New System.Drawing.Point(0, 0)
        Me.TopRebarPivot.Name = "TopRebarPivot"
        Me.TopRebarPivot.Size = New System.Drawing.Size(600, 28)
        '
        'PivotGridControl1
        '
        Me.PivotGridControl1.Appearance.ColumnHeaderArea.BackColor = System.Drawing.Color.Silver
        Me.PivotGridControl1.Appearance.ColumnHeaderArea.BackColor2 = System.Drawing.Color.LightGray
        Me.PivotGridControl1.Appearance.ColumnHeaderArea.Options.UseBackColor = True
        Me.PivotGridControl1.Appearance.DataHeaderArea.BackColor = System.Drawing.Color.Gainsboro
        Me.PivotGridControl1.Appearance.DataHeaderArea.Options.UseBackColor = True
        Me.PivotGridControl1.Appearance.RowHeaderArea.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PivotGridControl1.Appearance.RowHeaderArea.Options.UseBackColor = True
        Me.PivotGridControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PivotGridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PivotGridControl1.Location = New System.Drawing.Point(0, 28)
        Me.PivotGridControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PivotGridControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PivotGridControl1.Name = "PivotGridControl1"
        Me.PivotGridControl1.OptionsView.ShowFilterHeaders = False
        Me.PivotGridControl1.Size = New System.Drawing.Size(600, 172)
        Me.PivotGridControl1.TabIndex = 1
        '
        'usrPivotGeneric
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PivotGridControl1)
        Me.Controls.Add(Me.LeftRebar1)
        Me.Controls.Add(Me.RightRebar1)
        Me.Controls.Add(Me.TopRebarPivot)
        Me.Controls.Add(Me.BottomRebar1)
        Me.Name = "usrPivotGeneric"
        Me.Size = New System.Drawing.Size(600, 200)
        CType(Me.UiCommandManagerPivot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiToolbarPivot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuPivot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebarPivot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebarPivot.ResumeLayout(False)
        CType(Me.PivotGridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiCommandManagerPivot As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiToolbarPivot As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents mnuNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDesign1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDuplicate As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDesign As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuToolbar As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExport As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpen As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebarPivot As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents ContextMenuPivot As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuNew2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpen1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDuplicate2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuToolbar2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDesign2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExport2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents PivotGridControl1 As DevExpress.XtraPivotGrid.PivotGridControl
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents Separator5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuExport1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuLayoutDropDown1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuLayoutDropDown As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDuplicate1 As Janus.Windows.UI.CommandBars.UICommand

End Class
