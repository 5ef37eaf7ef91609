<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrPanelNavBarV2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrPanelNavBarV2))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiToolbarv5 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.mnuNavFirst1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNavFirst")
        Me.mnuNavBack1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNavBack")
        Me.mnuNavPositionText1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNavPositionText")
        Me.mnuNavNext1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNavNext")
        Me.mnuNavLast1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNavLast")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuNew1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuSave1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSave")
        Me.mnuDelete1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDelete")
        Me.mnuCancel1 = New Janus.Windows.UI.CommandBars.UICommand("mnuCancel")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuPrint1 = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuSpell1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSpell")
        Me.mnuQuickPrint1 = New Janus.Windows.UI.CommandBars.UICommand("mnuQuickPrint")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuDesigner1 = New Janus.Windows.UI.CommandBars.UICommand("mnuDesigner")
        Me.mnuLayoutsDropDown1 = New Janus.Windows.UI.CommandBars.UICommand("mnuLayoutDropDown")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuMath1 = New Janus.Windows.UI.CommandBars.UICommand("mnuMath")
        Me.mnuOpenParent1 = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenParent")
        Me.UiCommandBar2 = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.mnuSaveClose2 = New Janus.Windows.UI.CommandBars.UICommand("mnuSaveClose")
        Me.mnuNavFirst = New Janus.Windows.UI.CommandBars.UICommand("mnuNavFirst")
        Me.mnuNavBack = New Janus.Windows.UI.CommandBars.UICommand("mnuNavBack")
        Me.mnuNavPositionText = New Janus.Windows.UI.CommandBars.UICommand("mnuNavPositionText")
        Me.mnuNavNext = New Janus.Windows.UI.CommandBars.UICommand("mnuNavNext")
        Me.mnuNavLast = New Janus.Windows.UI.CommandBars.UICommand("mnuNavLast")
        Me.mnuDelete = New Janus.Windows.UI.CommandBars.UICommand("mnuDelete")
        Me.mnuMath = New Janus.Windows.UI.CommandBars.UICommand("mnuMath")
        Me.mnuPrint = New Janus.Windows.UI.CommandBars.UICommand("mnuPrint")
        Me.mnuQuickPrint = New Janus.Windows.UI.CommandBars.UICommand("mnuQuickPrint")
        Me.mnuSave = New Janus.Windows.UI.CommandBars.UICommand("mnuSave")
        Me.mnuNew = New Janus.Windows.UI.CommandBars.UICommand("mnuNew")
        Me.mnuCancel = New Janus.Windows.UI.CommandBars.UICommand("mnuCancel")
        Me.mnuSaveClose = New Janus.Windows.UI.CommandBars.UICommand("mnuSaveClose")
        Me.mnuOpenParent = New Janus.Windows.UI.CommandBars.UICommand("mnuOpenParent")
        Me.mnuDesigner = New Janus.Windows.UI.CommandBars.UICommand("mnuDesigner")
        Me.mnuLayoutDropDown = New Janus.Windows.UI.CommandBars.UICommand("mnuLayoutDropDown")
        Me.mnuSpell = New Janus.Windows.UI.CommandBars.UICommand("mnuSpell")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebarNavBar = New Janus.Windows.UI.CommandBars.UIRebar
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiToolbarv5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebarNavBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebarNavBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageList1.Images.SetKeyName(0, "Navigation_Back.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Navigation_First.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Navigation_Last.bmp")
        Me.ImageList1.Images.SetKeyName(3, "Navigation_Next.bmp")
        Me.ImageList1.Images.SetKeyName(4, "tb_Design.png")
        Me.ImageList1.Images.SetKeyName(5, "tb_Word.png")
        Me.ImageList1.Images.SetKeyName(6, "tb_Save.png")
        Me.ImageList1.Images.SetKeyName(7, "tb_New.png")
        Me.ImageList1.Images.SetKeyName(8, "tb_Print.png")
        Me.ImageList1.Images.SetKeyName(9, "tb_OpenParent.png")
        Me.ImageList1.Images.SetKeyName(10, "tb_Delete.png")
        Me.ImageList1.Images.SetKeyName(11, "tb_Layout.png")
        Me.ImageList1.Images.SetKeyName(12, "tb_Delete.png")
        Me.ImageList1.Images.SetKeyName(13, "tb_Cancel.png")
        Me.ImageList1.Images.SetKeyName(14, "tb_math.png")
        Me.ImageList1.Images.SetKeyName(15, "spellcheck.png")
        Me.ImageList1.Images.SetKeyName(16, "tb_Refresh.png")
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiToolbarv5, Me.UiCommandBar2})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNavFirst, Me.mnuNavBack, Me.mnuNavPositionText, Me.mnuNavNext, Me.mnuNavLast, Me.mnuDelete, Me.mnuMath, Me.mnuPrint, Me.mnuQuickPrint, Me.mnuSave, Me.mnuNew, Me.mnuCancel, Me.mnuSaveClose, Me.mnuOpenParent, Me.mnuDesigner, Me.mnuLayoutDropDown, Me.mnuSpell})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("9b80b855-2807-444d-a07c-d9b558d583cb")
        Me.UiCommandManager1.ImageList = Me.ImageList1
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.LockCommandBars = True
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandManager1.TopRebar = Me.TopRebarNavBar
        Me.UiCommandManager1.VisualStyle = CType(2, Janus.Windows.UI.VisualStyle)
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 26)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(1026, 0)
        '
        'UiToolbarv5
        '
        Me.UiToolbarv5.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiToolbarv5.CommandManager = Me.UiCommandManager1
        Me.UiToolbarv5.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNavFirst1, Me.mnuNavBack1, Me.mnuNavPositionText1, Me.mnuNavNext1, Me.mnuNavLast1, Me.Separator1, Me.mnuNew1, Me.mnuSave1, Me.mnuDelete1, Me.mnuCancel1, Me.Separator4, Me.mnuPrint1, Me.mnuSpell1, Me.mnuQuickPrint1, Me.Separator6, Me.mnuDesigner1, Me.mnuLayoutsDropDown1, Me.Separator5, Me.mnuMath1, Me.mnuOpenParent1})
        Me.UiToolbarv5.Key = "UiToolbarv5"
        Me.UiToolbarv5.Location = New System.Drawing.Point(0, 0)
        Me.UiToolbarv5.Name = "UiToolbarv5"
        Me.UiToolbarv5.RowIndex = 0
        Me.UiToolbarv5.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiToolbarv5.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiToolbarv5.Size = New System.Drawing.Size(642, 28)
        Me.UiToolbarv5.Text = "CommandBar1"
        Me.UiToolbarv5.Wrappable = Janus.Windows.UI.InheritableBoolean.[False]
        '
        'mnuNavFirst1
        '
        Me.mnuNavFirst1.Key = "mnuNavFirst"
        Me.mnuNavFirst1.Name = "mnuNavFirst1"
        '
        'mnuNavBack1
        '
        Me.mnuNavBack1.Key = "mnuNavBack"
        Me.mnuNavBack1.Name = "mnuNavBack1"
        '
        'mnuNavPositionText1
        '
        Me.mnuNavPositionText1.Key = "mnuNavPositionText"
        Me.mnuNavPositionText1.Name = "mnuNavPositionText1"
        '
        'mnuNavNext1
        '
        Me.mnuNavNext1.Key = "mnuNavNext"
        Me.mnuNavNext1.Name = "mnuNavNext1"
        '
        'mnuNavLast1
        '
        Me.mnuNavLast1.Key = "mnuNavLast"
        Me.mnuNavLast1.Name = "mnuNavLast1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuNew1
        '
        Me.mnuNew1.CommandStyle = CType(1, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.mnuNew1.Key = "mnuNew"
        Me.mnuNew1.Name = "mnuNew1"
        '
        'mnuSave1
        '
        Me.mnuSave1.CommandStyle = CType(1, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.mnuSave1.Key = "mnuSave"
        Me.mnuSave1.Name = "mnuSave1"
        '
        'mnuDelete1
        '
        Me.mnuDelete1.CommandStyle = CType(1, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.mnuDelete1.Key = "mnuDelete"
        Me.mnuDelete1.Name = "mnuDelete1"
        '
        'mnuCancel1
        '
        Me.mnuCancel1.CommandStyle = CType(1, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.mnuCancel1.Key = "mnuCancel"
        Me.mnuCancel1.Name = "mnuCancel1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'mnuPrint1
        '
        Me.mnuPrint1.CommandStyle = CType(1, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.mnuPrint1.Key = "mnuPrint"
        Me.mnuPrint1.Name = "mnuPrint1"
        '
        'mnuSpell1
        '
        Me.mnuSpell1.CommandStyle = CType(1, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.mnuSpell1.Key = "mnuSpell"
        Me.mnuSpell1.Name = "mnuSpell1"
        '
        'mnuQuickPrint1
        '
        Me.mnuQuickPrint1.CommandStyle = CType(1, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.mnuQuickPrint1.Key = "mnuQuickPrint"
        Me.mnuQuickPrint1.Name = "mnuQuickPrint1"
        '
        'Separator6
        '
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator6.Key = "Separator"
        Me.Separator6.Name = "Separator6"
        '
        'mnuDesigner1
        '
        Me.mnuDesigner1.Key = "mnuDesigner"
        Me.mnuDesigner1.Name = "mnuDesigner1"
        '
        'mnuLayoutsDropDown1
        '
        Me.mnuLayoutsDropDown1.Key = "mnuLayoutDropDown"
        Me.mnuLayoutsDropDown1.Name = "mnuLayoutsDropDown1"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'mnuMath1
        '
        Me.mnuMath1.CommandStyle = CType(1, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.mnuMath1.ImageKey = "tb_math.png"
        Me.mnuMath1.Key = "mnuMath"
        Me.mnuMath1.Name = "mnuMath1"
        '
        'mnuOpenParent1
        '
        Me.mnuOpenParent1.CommandStyle = CType(1, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.[True]
        Me.mnuOpenParent1.Key = "mnuOpenParent"
        Me.mnuOpenParent1.Name = "mnuOpenParent1"
        '
        'UiCommandBar2
        '
        Me.UiCommandBar2.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar2.CommandManager = Me.UiCommandManager1
        Me.UiCommandBar2.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSaveClose2})
        Me.UiCommandBar2.FloatingLocation = New System.Drawing.Point(806, 170)
        Me.UiCommandBar2.FloatingSize = New System.Drawing.Size(221, 22)
        Me.UiCommandBar2.Key = "CommandBar2"
        Me.UiCommandBar2.Location = New System.Drawing.Point(1436, 0)
        Me.UiCommandBar2.Name = "UiCommandBar2"
        Me.UiCommandBar2.RowIndex = 0
        Me.UiCommandBar2.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar2.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiCommandBar2.Size = New System.Drawing.Size(111, 28)
        Me.UiCommandBar2.Text = "CommandBar2"
        Me.UiCommandBar2.Wrappable = Janus.Windows.UI.InheritableBoolean.[False]
        '
        'mnuSaveClose2
        '
        Me.mnuSaveClose2.Key = "mnuSaveClose"
        Me.mnuSaveClose2.Name = "mnuSaveClose2"
        '
        'mnuNavFirst
        '
        Me.mnuNavFirst.CommandStyle = CType(1, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.mnuNavFirst.ImageKey = "Navigation_First.bmp"
        Me.mnuNavFirst.Key = "mnuNavFirst"
        Me.mnuNavFirst.Name = "mnuNavFirst"
        Me.mnuNavFirst.Text = "First"
        Me.mnuNavFirst.ToolTipText = "Move to first record"
        '
        'mnuNavBack
        '
        Me.mnuNavBack.CommandStyle = CType(1, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.mnuNavBack.ImageKey = "Navigation_Back.bmp"
        Me.mnuNavBack.Key = "mnuNavBack"
        Me.mnuNavBack.Name = "mnuNavBack"
        Me.mnuNavBack.Text = "Back"
        Me.mnuNavBack.ToolTipText = "Move back one record"
        '
        'mnuNavPositionText
        '
        Me.mnuNavPositionText.CommandType = CType(0, Janus.Windows.UI.CommandBars.CommandType)
        Me.mnuNavPositionText.Key = "mnuNavPositionText"
        Me.mnuNavPositionText.Name = "mnuNavPositionText"
        Me.mnuNavPositionText.Text = "Position"
        Me.mnuNavPositionText.ToolTipText = "Current record position"
        '
        'mnuNavNext
        '
        Me.mnuNavNext.CommandStyle = CType(1, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.mnuNavNext.ImageKey = "Navigation_Next.bmp"
        Me.mnuNavNext.Key = "mnuNavNext"
        Me.mnuNavNext.Name = "mnuNavNext"
        Me.mnuNavNext.Text = "Next"
        Me.mnuNavNext.ToolTipText = "Move to the next record"
        '
        'mnuNavLast
        '
        Me.mnuNavLast.CommandStyle = CType(1, Janus.Windows.UI.CommandBars.CommandStyle)
        Me.mnuNavLast.ImageKey = "Navigation_Last.bmp"
        Me.mnuNavLast.Key = "mnuNavLast"
        Me.mnuNavLast.Name = "mnuNavLast"
        Me.mnuNavLast.Text = "last"
        Me.mnuNavLast.ToolTipText = "Move to the last record"
        '
        'mnuDelete
        '
        Me.mnuDelete.ImageKey = "tb_Delete.png"
        Me.mnuDelete.Key = "mnuDelete"
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Text = "Delete"
        Me.mnuDelete.ToolTipText = "Remove the current record"
        '
        'mnuMath
        '
        Me.mnuMath.ImageKey = "tb_math.png"
        Me.mnuMath.Key = "mnuMath"
        Me.mnuMath.Name = "mnuMath"
        Me.mnuMath.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mnuMath.Text = "Recalc"
        Me.mnuMath.ToolTipText = "Recalc"
        '
        'mnuPrint
        '
        Me.mnuPrint.ImageKey = "tb_Word.png"
        Me.mnuPrint.Key = "mnuPrint"
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Text = "Documents"
        Me.mnuPrint.ToolTipText = "Merge onto a Word template"
        '
        'mnuQuickPrint
        '
        Me.mnuQuickPrint.ImageKey = "tb_Print.png"
        Me.mnuQuickPrint.Key = "mnuQuickPrint"
        Me.mnuQuickPrint.Name = "mnuQuickPrint"
        Me.mnuQuickPrint.Text = "QuickPrint"
        Me.mnuQuickPrint.ToolTipText = "Print the form"
        '
        'mnuSave
        '
        Me.mnuSave.ImageKey = "tb_Save.png"
        Me.mnuSave.Key = "mnuSave"
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Text = "Save"
        Me.mnuSave.ToolTipText = "Save changes"
        '
        'mnuNew
        '
        Me.mnuNew.ImageKey = "tb_New.png"
        Me.mnuNew.Key = "mnuNew"
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Text = "New"
        Me.mnuNew.ToolTipText = "Create a new record"
        '
        'mnuCancel
        '
        Me.mnuCancel.ImageKey = "tb_Cancel.png"
        Me.mnuCancel.Key = "mnuCancel"
        Me.mnuCancel.Name = "mnuCancel"
        Me.mnuCancel.Text = "Cancel"
        Me.mnuCancel.ToolTipText = "Cancel all changes"
        '
        'mnuSaveClose
        '
        Me.mnuSaveClose.ImageKey = "tb_Save.png"
        Me.mnuSaveClose.Key = "mnuSaveClose"
        Me.mnuSaveClose.Name = "mnuSaveClose"
        Me.mnuSaveClose.Text = "Save and Close"
        Me.mnuSaveClose.ToolTipText = "Save changes and close"
        '
        'mnuOpenParent
        '
        Me.mnuOpenParent.ImageKey = "tb_OpenParent.png"
        Me.mnuOpenParent.Key = "mnuOpenParent"
        Me.mnuOpenParent.Name = "mnuOpenParent"
        Me.mnuOpenParent.Text = "Parent"
        Me.mnuOpenParent.ToolTipText = "Open the parent record"
        '
        'mnuDesigner
        '
        Me.mnuDesigner.ImageKey = "tb_Layout.png"
        Me.mnuDesigner.Key = "mnuDesigner"
        Me.mnuDesigner.Name = "mnuDesigner"
        Me.mnuDesigner.Text = "Design"
        Me.mnuDesigner.ToolTipText = "Open the layout designer"
        '
        'mnuLayoutDropDown
        '
        Me.mnuLayoutDropDown.CommandType = CType(3, Janus.Windows.UI.CommandBars.CommandType)
        Me.mnuLayoutDropDown.ControlWidth = 200
        Me.mnuLayoutDropDown.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[True]
        Me.mnuLayoutDropDown.Key = "mnuLayoutDropDown"
        Me.mnuLayoutDropDown.Name = "mnuLayoutDropDown"
        Me.mnuLayoutDropDown.ToolTipText = "Select a different layout"
        '
        'mnuSpell
        '
        Me.mnuSpell.ImageIndex = 15
        Me.mnuSpell.Key = "mnuSpell"
        Me.mnuSpell.Name = "mnuSpell"
        Me.mnuSpell.Text = "Spell"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 28)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(1026, 28)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'TopRebarNavBar
        '
        Me.TopRebarNavBar.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.UiToolbarv5, Me.UiCommandBar2})
        Me.TopRebarNavBar.CommandManager = Me.UiCommandManager1
        Me.TopRebarNavBar.Controls.Add(Me.UiToolbarv5)
        Me.TopRebarNavBar.Controls.Add(Me.UiCommandBar2)
        Me.TopRebarNavBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebarNavBar.Location = New System.Drawing.Point(0, 0)
        Me.TopRebarNavBar.Name = "TopRebarNavBar"
        Me.TopRebarNavBar.OfficeColorScheme = CType(2, Janus.Windows.UI.OfficeColorScheme)
        Me.TopRebarNavBar.Size = New System.Drawing.Size(1622, 28)
        Me.TopRebarNavBar.VisualStyle = CType(6, Janus.Windows.UI.VisualStyle)
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "tb_DataForm.png")
        '
        'usrPanelNavBarV2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TopRebarNavBar)
        Me.Name = "usrPanelNavBarV2"
        Me.Size = New System.Drawing.Size(1622, 28)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiToolbarv5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebarNavBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebarNavBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebarNavBar As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuNavFirst As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavBack As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavPositionText As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavNext As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavLast As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDelete As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMath As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuCancel As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSaveClose As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiToolbarv5 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents mnuNavFirst1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavBack1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavPositionText1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavNext1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNavLast1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDelete1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuMath1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuPrint1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSave1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiCommandBar2 As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents mnuSaveClose2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenParent1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOpenParent As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDesigner As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDesigner1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuLayoutDropDown As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuLayoutsDropDown1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuickPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuickPrint1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents mnuCancel1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSpell1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSpell As Janus.Windows.UI.CommandBars.UICommand

End Class
