Partial Class ursRTFEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then

            RemoveHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged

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
    Friend WithEvents PanelRTF As System.Windows.Forms.Panel
    Friend WithEvents smallImageList As System.Windows.Forms.ImageList
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents Undo1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Redo1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Cut1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Copy1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Paste1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Clear1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents SelectAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Find1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FormattingBar1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Font1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents AlignLeft1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents AlignCenter1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents AlignRight1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FontColor1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Edit1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents View1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Format1 As Janus.Windows.UI.CommandBars.UICommand
    Public WithEvents TopRebarRTFEditor As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents Separator6 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Cut2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Copy2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Paste2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator7 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Undo2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Redo2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FontName1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FontSize1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator8 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FontBold1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FontItalic1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FontUnderline1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator9 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents AlignLeft2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents AlignCenter2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents AlignRight2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator10 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Bullets1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator11 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FontColor2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents jcbFormatting As Janus.Windows.UI.CommandBars.UICommandBar
    Friend WithEvents Cut3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Copy3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Paste3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents cmdEdit As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdView As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdUndo As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCopy As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdCut As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPaste As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSelectAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdClear As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFind As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFormat As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontName As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontSize As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontBold As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontItalic As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontUnderline As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignLeft As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignCenter As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdAlignRight As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFont As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontColor As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdBullets As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdRedo As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFormattingBar As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents Separator12 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Redo3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Undo3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPrint As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdPreview As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdSpell As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Print1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Find2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator13 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents cmdFontStrikethru As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents cmdPasteUnformatted As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents PasteUnformatted3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents SelectAll2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator14 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents FontStrikethru1 As Janus.Windows.UI.CommandBars.UICommand
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ursRTFEditor))
        Dim UICommandCategory1 As Janus.Windows.UI.CommandBars.UICommandCategory = New Janus.Windows.UI.CommandBars.UICommandCategory()
        Dim UICommandCategory2 As Janus.Windows.UI.CommandBars.UICommandCategory = New Janus.Windows.UI.CommandBars.UICommandCategory()
        Me.PanelRTF = New System.Windows.Forms.Panel()
        Me.smallImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.jcbFormatting = New Janus.Windows.UI.CommandBars.UICommandBar()
        Me.Print1 = New Janus.Windows.UI.CommandBars.UICommand("Print")
        Me.Find2 = New Janus.Windows.UI.CommandBars.UICommand("Find")
        Me.Separator13 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.FontName1 = New Janus.Windows.UI.CommandBars.UICommand("FontName")
        Me.FontSize1 = New Janus.Windows.UI.CommandBars.UICommand("FontSize")
        Me.Separator8 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.FontColor2 = New Janus.Windows.UI.CommandBars.UICommand("FontColor")
        Me.Separator11 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.FontBold1 = New Janus.Windows.UI.CommandBars.UICommand("FontBold")
        Me.FontItalic1 = New Janus.Windows.UI.CommandBars.UICommand("FontItalic")
        Me.FontUnderline1 = New Janus.Windows.UI.CommandBars.UICommand("FontUnderline")
        Me.FontStrikethru1 = New Janus.Windows.UI.CommandBars.UICommand("FontStrikethru")
        Me.Separator9 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.AlignLeft2 = New Janus.Windows.UI.CommandBars.UICommand("AlignLeft")
        Me.AlignCenter2 = New Janus.Windows.UI.CommandBars.UICommand("AlignCenter")
        Me.AlignRight2 = New Janus.Windows.UI.CommandBars.UICommand("AlignRight")
        Me.Separator10 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Bullets1 = New Janus.Windows.UI.CommandBars.UICommand("Bullets")
        Me.cmdEdit = New Janus.Windows.UI.CommandBars.UICommand("Edit")
        Me.Undo1 = New Janus.Windows.UI.CommandBars.UICommand("Undo")
        Me.Redo1 = New Janus.Windows.UI.CommandBars.UICommand("Redo")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Cut1 = New Janus.Windows.UI.CommandBars.UICommand("Cut")
        Me.Copy1 = New Janus.Windows.UI.CommandBars.UICommand("Copy")
        Me.Paste1 = New Janus.Windows.UI.CommandBars.UICommand("Paste")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Clear1 = New Janus.Windows.UI.CommandBars.UICommand("Clear")
        Me.SelectAll1 = New Janus.Windows.UI.CommandBars.UICommand("SelectAll")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Find1 = New Janus.Windows.UI.CommandBars.UICommand("Find")
        Me.cmdView = New Janus.Windows.UI.CommandBars.UICommand("View")
        Me.FormattingBar1 = New Janus.Windows.UI.CommandBars.UICommand("FormattingBar")
        Me.cmdUndo = New Janus.Windows.UI.CommandBars.UICommand("Undo")
        Me.cmdCopy = New Janus.Windows.UI.CommandBars.UICommand("Copy")
        Me.cmdCut = New Janus.Windows.UI.CommandBars.UICommand("Cut")
        Me.cmdPaste = New Janus.Windows.UI.CommandBars.UICommand("Paste")
        Me.cmdPasteUnformatted = New Janus.Windows.UI.CommandBars.UICommand("PasteUnformatted")
        Me.cmdSelectAll = New Janus.Windows.UI.CommandBars.UICommand("SelectAll")
        Me.cmdClear = New Janus.Windows.UI.CommandBars.UICommand("Clear")
        Me.cmdFind = New Janus.Windows.UI.CommandBars.UICommand("Find")
        Me.cmdFormat = New Janus.Windows.UI.CommandBars.UICommand("Format")
        Me.Font1 = New Janus.Windows.UI.CommandBars.UICommand("Font")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.AlignLeft1 = New Janus.Windows.UI.CommandBars.UICommand("AlignLeft")
        Me.AlignCenter1 = New Janus.Windows.UI.CommandBars.UICommand("AlignCenter")
        Me.AlignRight1 = New Janus.Windows.UI.CommandBars.UICommand("AlignRight")
        Me.Separator5 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.FontColor1 = New Janus.Windows.UI.CommandBars.UICommand("FontColor")
        Me.cmdFontName = New Janus.Windows.UI.CommandBars.UICommand("FontName")
        Me.cmdFontSize = New Janus.Windows.UI.CommandBars.UICommand("FontSize")
        Me.cmdFontBold = New Janus.Windows.UI.CommandBars.UICommand("FontBold")
        Me.cmdFontItalic = New Janus.Windows.UI.CommandBars.UICommand("FontItalic")
        Me.cmdFontUnderline = New Janus.Windows.UI.CommandBars.UICommand("FontUnderline")
        Me.cmdFontStrikethru = New Janus.Windows.UI.CommandBars.UICommand("FontStrikethru")
        Me.cmdAlignLeft = New Janus.Windows.UI.CommandBars.UICommand("AlignLeft")
        Me.cmdAlignCenter = New Janus.Windows.UI.CommandBars.UICommand("AlignCenter")
        Me.cmdAlignRight = New Janus.Windows.UI.CommandBars.UICommand("AlignRight")
        Me.cmdFont = New Janus.Windows.UI.CommandBars.UICommand("Font")
        Me.cmdFontColor = New Janus.Windows.UI.CommandBars.UICommand("FontColor")
        Me.cmdBullets = New Janus.Windows.UI.CommandBars.UICommand("Bullets")
        Me.cmdRedo = New Janus.Windows.UI.CommandBars.UICommand("Redo")
        Me.cmdFormattingBar = New Janus.Windows.UI.CommandBars.UICommand("FormattingBar")
        Me.cmdPrint = New Janus.Windows.UI.CommandBars.UICommand("Print")
        Me.cmdPreview = New Janus.Windows.UI.CommandBars.UICommand("Preview")
        Me.cmdSpell = New Janus.Windows.UI.CommandBars.UICommand("Spell")
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.Cut3 = New Janus.Windows.UI.CommandBars.UICommand("Cut")
        Me.Copy3 = New Janus.Windows.UI.CommandBars.UICommand("Copy")
        Me.Paste3 = New Janus.Windows.UI.CommandBars.UICommand("Paste")
        Me.PasteUnformatted3 = New Janus.Windows.UI.CommandBars.UICommand("PasteUnformatted")
        Me.Separator12 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.SelectAll2 = New Janus.Windows.UI.CommandBars.UICommand("SelectAll")
        Me.Separator14 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Undo3 = New Janus.Windows.UI.CommandBars.UICommand("Undo")
        Me.Redo3 = New Janus.Windows.UI.CommandBars.UICommand("Redo")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.TopRebarRTFEditor = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.Edit1 = New Janus.Windows.UI.CommandBars.UICommand("Edit")
        Me.View1 = New Janus.Windows.UI.CommandBars.UICommand("View")
        Me.Format1 = New Janus.Windows.UI.CommandBars.UICommand("Format")
        Me.Separator6 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Cut2 = New Janus.Windows.UI.CommandBars.UICommand("Cut")
        Me.Copy2 = New Janus.Windows.UI.CommandBars.UICommand("Copy")
        Me.Paste2 = New Janus.Windows.UI.CommandBars.UICommand("Paste")
        Me.Separator7 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Undo2 = New Janus.Windows.UI.CommandBars.UICommand("Undo")
        Me.Redo2 = New Janus.Windows.UI.CommandBars.UICommand("Redo")
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.jcbFormatting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebarRTFEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebarRTFEditor.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelRTF
        '
        Me.PanelRTF.BackColor = System.Drawing.SystemColors.Control
        Me.PanelRTF.Location = New System.Drawing.Point(8, 56)
        Me.PanelRTF.Name = "PanelRTF"
        Me.PanelRTF.Size = New System.Drawing.Size(380, 64)
        Me.PanelRTF.TabIndex = 1
        '
        'smallImageList
        '
        Me.smallImageList.ImageStream = CType(resources.GetObject("smallImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.smallImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.smallImageList.Images.SetKeyName(0, "")
        Me.smallImageList.Images.SetKeyName(1, "")
        Me.smallImageList.Images.SetKeyName(2, "")
        Me.smallImageList.Images.SetKeyName(3, "")
        Me.smallImageList.Images.SetKeyName(4, "")
        Me.smallImageList.Images.SetKeyName(5, "")
        Me.smallImageList.Images.SetKeyName(6, "")
        Me.smallImageList.Images.SetKeyName(7, "")
        Me.smallImageList.Images.SetKeyName(8, "")
        Me.smallImageList.Images.SetKeyName(9, "")
        Me.smallImageList.Images.SetKeyName(10, "")
        Me.smallImageList.Images.SetKeyName(11, "")
        Me.smallImageList.Images.SetKeyName(12, "")
        Me.smallImageList.Images.SetKeyName(13, "")
        Me.smallImageList.Images.SetKeyName(14, "")
        Me.smallImageList.Images.SetKeyName(15, "")
        Me.smallImageList.Images.SetKeyName(16, "")
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.AlwaysShowFullMenus = True
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        UICommandCategory1.CategoryName = "Edit"
        UICommandCategory2.CategoryName = "Format"
        Me.UiCommandManager1.Categories.AddRange(New Janus.Windows.UI.CommandBars.UICommandCategory() {UICommandCategory1, UICommandCategory2})
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.jcbFormatting})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdEdit, Me.cmdView, Me.cmdUndo, Me.cmdCopy, Me.cmdCut, Me.cmdPaste, Me.cmdPasteUnformatted, Me.cmdSelectAll, Me.cmdClear, Me.cmdFind, Me.cmdFormat, Me.cmdFontName, Me.cmdFontSize, Me.cmdFontBold, Me.cmdFontItalic, Me.cmdFontUnderline, Me.cmdFontStrikethru, Me.cmdAlignLeft, Me.cmdAlignCenter, Me.cmdAlignRight, Me.cmdFont, Me.cmdFontColor, Me.cmdBullets, Me.cmdRedo, Me.cmdFormattingBar, Me.cmdPrint, Me.cmdPreview, Me.cmdSpell})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        Me.UiCommandManager1.DaysForInfrequency = 5
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("54127ad9-d730-472c-a4ae-c2a19817b96f")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.LockCommandBars = True
        Me.UiCommandManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.ShowQuickCustomizeMenu = False
        Me.UiCommandManager1.TopRebar = Me.TopRebarRTFEditor
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 152)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(608, 0)
        '
        'jcbFormatting
        '
        Me.jcbFormatting.AllowClose = Janus.Windows.UI.InheritableBoolean.[False]
        Me.jcbFormatting.AllowCustomize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.jcbFormatting.CommandManager = Me.UiCommandManager1
        Me.jcbFormatting.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.Print1, Me.Find2, Me.Separator13, Me.FontName1, Me.FontSize1, Me.Separator8, Me.FontColor2, Me.Separator11, Me.FontBold1, Me.FontItalic1, Me.FontUnderline1, Me.FontStrikethru1, Me.Separator9, Me.AlignLeft2, Me.AlignCenter2, Me.AlignRight2, Me.Separator10, Me.Bullets1})
        Me.jcbFormatting.CommandsStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
        Me.jcbFormatting.FloatingLocation = New System.Drawing.Point(-41, 216)
        Me.jcbFormatting.FloatingSize = New System.Drawing.Size(415, 22)
        Me.jcbFormatting.FullRow = True
        Me.jcbFormatting.ImageList = Me.smallImageList
        Me.jcbFormatting.Key = "Formatting"
        Me.jcbFormatting.Location = New System.Drawing.Point(0, 0)
        Me.jcbFormatting.LockCommandBar = Janus.Windows.UI.InheritableBoolean.[True]
        Me.jcbFormatting.MergeRowOrder = 2
        Me.jcbFormatting.Name = "jcbFormatting"
        Me.jcbFormatting.RowIndex = 0
        Me.jcbFormatting.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.jcbFormatting.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.[False]
        Me.jcbFormatting.ShowToolTips = Janus.Windows.UI.InheritableBoolean.[True]
        Me.jcbFormatting.Size = New System.Drawing.Size(608, 28)
        Me.jcbFormatting.Text = "Formatting"
        Me.jcbFormatting.UseThemes = Janus.Windows.UI.InheritableBoolean.[True]
        Me.jcbFormatting.View = Janus.Windows.UI.CommandBars.View.Custom
        Me.jcbFormatting.Wrappable = Janus.Windows.UI.InheritableBoolean.[False]
        '
        'Print1
        '
        Me.Print1.Key = "Print"
        Me.Print1.Name = "Print1"
        '
        'Find2
        '
        Me.Find2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
        Me.Find2.Key = "Find"
        Me.Find2.Name = "Find2"
        '
        'Separator13
        '
        Me.Separator13.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator13.Key = "Separator"
        Me.Separator13.Name = "Separator13"
        '
        'FontName1
        '
        Me.FontName1.ControlWidth = 40
        Me.FontName1.Key = "FontName"
        Me.FontName1.Name = "FontName1"
        '
        'FontSize1
        '
        Me.FontSize1.ControlWidth = 40
        Me.FontSize1.Key = "FontSize"
        Me.FontSize1.Name = "FontSize1"
        '
        'Separator8
        '
        Me.Separator8.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator8.Key = "Separator"
        Me.Separator8.Name = "Separator8"
        '
        'FontColor2
        '
        Me.FontColor2.ControlValue = System.Drawing.Color.Black
        Me.FontColor2.Key = "FontColor"
        Me.FontColor2.Name = "FontColor2"
        '
        'Separator11
        '
        Me.Separator11.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator11.Key = "Separator"
        Me.Separator11.Name = "Separator11"
        '
        'FontBold1
        '
        Me.FontBold1.Key = "FontBold"
        Me.FontBold1.Name = "FontBold1"
        '
        'FontItalic1
        '
        Me.FontItalic1.Key = "FontItalic"
        Me.FontItalic1.Name = "FontItalic1"
        '
        'FontUnderline1
        '
        Me.FontUnderline1.Key = "FontUnderline"
        Me.FontUnderline1.Name = "FontUnderline1"
        '
        'FontStrikethru1
        '
        Me.FontStrikethru1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.FontStrikethru1.Key = "FontStrikethru"
        Me.FontStrikethru1.Name = "FontStrikethru1"
        Me.FontStrikethru1.StateStyles.FormatStyle.FontBold = Janus.Windows.UI.TriState.[True]
        Me.FontStrikethru1.StateStyles.FormatStyle.FontStrikeout = Janus.Windows.UI.TriState.[True]
        Me.FontStrikethru1.Text = "T"
        '
        'Separator9
        '
        Me.Separator9.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator9.Key = "Separator"
        Me.Separator9.Name = "Separator9"
        '
        'AlignLeft2
        '
        Me.AlignLeft2.Key = "AlignLeft"
        Me.AlignLeft2.Name = "AlignLeft2"
        '
        'AlignCenter2
        '
        Me.AlignCenter2.Key = "AlignCenter"
        Me.AlignCenter2.Name = "AlignCenter2"
        '
        'AlignRight2
        '
        Me.AlignRight2.Key = "AlignRight"
        Me.AlignRight2.Name = "AlignRight2"
        '
        'Separator10
        '
        Me.Separator10.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator10.Key = "Separator"
        Me.Separator10.Name = "Separator10"
        '
        'Bullets1
        '
        Me.Bullets1.Key = "Bullets"
        Me.Bullets1.Name = "Bullets1"
        '
        'cmdEdit
        '
        Me.cmdEdit.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.Undo1, Me.Redo1, Me.Separator1, Me.Cut1, Me.Copy1, Me.Paste1, Me.Separator2, Me.Clear1, Me.SelectAll1, Me.Separator3, Me.Find1})
        Me.cmdEdit.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.cmdEdit.Key = "Edit"
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Text = "&Edit"
        '
        'Undo1
        '
        Me.Undo1.CategoryName = "Edit"
        Me.Undo1.Key = "Undo"
        Me.Undo1.Name = "Undo1"
        '
        'Redo1
        '
        Me.Redo1.FrequencyMode = Janus.Windows.UI.CommandBars.FrequencyMode.Always
        Me.Redo1.Key = "Redo"
        Me.Redo1.Name = "Redo1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'Cut1
        '
        Me.Cut1.CategoryName = "Edit"
        Me.Cut1.Key = "Cut"
        Me.Cut1.Name = "Cut1"
        '
        'Copy1
        '
        Me.Copy1.CategoryName = "Edit"
        Me.Copy1.Key = "Copy"
        Me.Copy1.Name = "Copy1"
        '
        'Paste1
        '
        Me.Paste1.CategoryName = "Edit"
        Me.Paste1.Key = "Paste"
        Me.Paste1.Name = "Paste1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'Clear1
        '
        Me.Clear1.FrequencyMode = Janus.Windows.UI.CommandBars.FrequencyMode.Always
        Me.Clear1.Key = "Clear"
        Me.Clear1.Name = "Clear1"
        '
        'SelectAll1
        '
        Me.SelectAll1.Key = "SelectAll"
        Me.SelectAll1.Name = "SelectAll1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'Find1
        '
        Me.Find1.Key = "Find"
        Me.Find1.Name = "Find1"
        '
        'cmdView
        '
        Me.cmdView.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.FormattingBar1})
        Me.cmdView.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.cmdView.Key = "View"
        Me.cmdView.MergeType = Janus.Windows.UI.CommandBars.CommandMergeType.Append
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Text = "&View"
        '
        'FormattingBar1
        '
        Me.FormattingBar1.Key = "FormattingBar"
        Me.FormattingBar1.Name = "FormattingBar1"
        '
        'cmdUndo
        '
        Me.cmdUndo.CategoryName = "Edit"
        Me.cmdUndo.Image = CType(resources.GetObject("cmdUndo.Image"), System.Drawing.Image)
        Me.cmdUndo.ImageIndex = 10
        Me.cmdUndo.Key = "Undo"
        Me.cmdUndo.Name = "cmdUndo"
        Me.cmdUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.cmdUndo.Text = "&Undo"
        '
        'cmdCopy
        '
        Me.cmdCopy.CategoryName = "Edit"
        Me.cmdCopy.ImageIndex = 1
        Me.cmdCopy.Key = "Copy"
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.cmdCopy.Text = "&Copy"
        Me.cmdCopy.ToolTipText = "Copy"
        '
        'cmdCut
        '
        Me.cmdCut.CategoryName = "Edit"
        Me.cmdCut.Image = CType(resources.GetObject("cmdCut.Image"), System.Drawing.Image)
        Me.cmdCut.ImageIndex = 0
        Me.cmdCut.Key = "Cut"
        Me.cmdCut.Name = "cmdCut"
        Me.cmdCut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Me.cmdCut.Text = "Cu&t"
        Me.cmdCut.ToolTipText = "Cut"
        '
        'cmdPaste
        '
        Me.cmdPaste.CategoryName = "Edit"
        Me.cmdPaste.Image = CType(resources.GetObject("cmdPaste.Image"), System.Drawing.Image)
        Me.cmdPaste.ImageIndex = 2
        Me.cmdPaste.Key = "Paste"
        Me.cmdPaste.Name = "cmdPaste"
        Me.cmdPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.cmdPaste.Text = "&Paste"
        Me.cmdPaste.ToolTipText = "Paste"
        '
        'cmdPasteUnformatted
        '
        Me.cmdPasteUnformatted.CategoryName = "Edit"
        Me.cmdPasteUnformatted.Key = "PasteUnformatted"
        Me.cmdPasteUnformatted.Name = "cmdPasteUnformatted"
        Me.cmdPasteUnformatted.Text = "Paste Unformatted"
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.CategoryName = "Edit"
        Me.cmdSelectAll.Key = "SelectAll"
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.cmdSelectAll.Text = "Select A&ll"
        '
        'cmdClear
        '
        Me.cmdClear.CategoryName = "Edit"
        Me.cmdClear.FrequencyMode = Janus.Windows.UI.CommandBars.FrequencyMode.Always
        Me.cmdClear.Key = "Clear"
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Text = "Cle&ar"
        '
        'cmdFind
        '
        Me.cmdFind.CategoryName = "Edit"
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.ImageIndex = 11
        Me.cmdFind.Key = "Find"
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Me.cmdFind.Text = "&Find..."
        Me.cmdFind.ToolTipText = "Find"
        '
        'cmdFormat
        '
        Me.cmdFormat.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.Font1, Me.Separator4, Me.AlignLeft1, Me.AlignCenter1, Me.AlignRight1, Me.Separator5, Me.FontColor1})
        Me.cmdFormat.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.TextImage
        Me.cmdFormat.Key = "Format"
        Me.cmdFormat.Name = "cmdFormat"
        Me.cmdFormat.Text = "F&ormat"
        '
        'Font1
        '
        Me.Font1.Key = "Font"
        Me.Font1.Name = "Font1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'AlignLeft1
        '
        Me.AlignLeft1.Key = "AlignLeft"
        Me.AlignLeft1.Name = "AlignLeft1"
        '
        'AlignCenter1
        '
        Me.AlignCenter1.Key = "AlignCenter"
        Me.AlignCenter1.Name = "AlignCenter1"
        '
        'AlignRight1
        '
        Me.AlignRight1.Key = "AlignRight"
        Me.AlignRight1.Name = "AlignRight1"
        '
        'Separator5
        '
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'FontColor1
        '
        Me.FontColor1.ControlValue = System.Drawing.Color.Black
        Me.FontColor1.Key = "FontColor"
        Me.FontColor1.Name = "FontColor1"
        '
        'cmdFontName
        '
        Me.cmdFontName.CategoryName = "Format"
        Me.cmdFontName.CommandType = Janus.Windows.UI.CommandBars.CommandType.FontPickerCommand
        Me.cmdFontName.Image = CType(resources.GetObject("cmdFontName.Image"), System.Drawing.Image)
        Me.cmdFontName.ImageIndex = 12
        Me.cmdFontName.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[True]
        Me.cmdFontName.Key = "FontName"
        Me.cmdFontName.Name = "cmdFontName"
        Me.cmdFontName.Text = "Font:"
        Me.cmdFontName.ToolTipText = "Font"
        '
        'cmdFontSize
        '
        Me.cmdFontSize.CategoryName = "Format"
        Me.cmdFontSize.CommandType = Janus.Windows.UI.CommandBars.CommandType.ComboBoxCommand
        Me.cmdFontSize.Image = CType(resources.GetObject("cmdFontSize.Image"), System.Drawing.Image)
        Me.cmdFontSize.ImageIndex = 13
        Me.cmdFontSize.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[True]
        Me.cmdFontSize.Key = "FontSize"
        Me.cmdFontSize.Name = "cmdFontSize"
        Me.cmdFontSize.Text = "Font Size"
        Me.cmdFontSize.ToolTipText = "Font Size"
        '
        'cmdFontBold
        '
        Me.cmdFontBold.CategoryName = "Format"
        Me.cmdFontBold.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdFontBold.Image = CType(resources.GetObject("cmdFontBold.Image"), System.Drawing.Image)
        Me.cmdFontBold.ImageIndex = 3
        Me.cmdFontBold.Key = "FontBold"
        Me.cmdFontBold.Name = "cmdFontBold"
        Me.cmdFontBold.Shortcut = System.Windows.Forms.Shortcut.CtrlB
        Me.cmdFontBold.Text = "&Bold"
        Me.cmdFontBold.ToolTipText = "Bold"
        '
        'cmdFontItalic
        '
        Me.cmdFontItalic.CategoryName = "Format"
        Me.cmdFontItalic.Checked = Janus.Windows.UI.InheritableBoolean.[True]
        Me.cmdFontItalic.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdFontItalic.Image = CType(resources.GetObject("cmdFontItalic.Image"), System.Drawing.Image)
        Me.cmdFontItalic.ImageIndex = 4
        Me.cmdFontItalic.Key = "FontItalic"
        Me.cmdFontItalic.Name = "cmdFontItalic"
        Me.cmdFontItalic.Shortcut = System.Windows.Forms.Shortcut.CtrlI
        Me.cmdFontItalic.Text = "&Italic"
        Me.cmdFontItalic.ToolTipText = "Italic"
        '
        'cmdFontUnderline
        '
        Me.cmdFontUnderline.CategoryName = "Format"
        Me.cmdFontUnderline.Checked = Janus.Windows.UI.InheritableBoolean.[True]
        Me.cmdFontUnderline.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdFontUnderline.Image = CType(resources.GetObject("cmdFontUnderline.Image"), System.Drawing.Image)
        Me.cmdFontUnderline.ImageIndex = 5
        Me.cmdFontUnderline.Key = "FontUnderline"
        Me.cmdFontUnderline.Name = "cmdFontUnderline"
        Me.cmdFontUnderline.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        Me.cmdFontUnderline.Text = "&Underline"
        Me.cmdFontUnderline.ToolTipText = "Underline"
        '
        'cmdFontStrikethru
        '
        Me.cmdFontStrikethru.Key = "FontStrikethru"
        Me.cmdFontStrikethru.Name = "cmdFontStrikethru"
        Me.cmdFontStrikethru.Text = "StrikeThru"
        '
        'cmdAlignLeft
        '
        Me.cmdAlignLeft.CategoryName = "Format"
        Me.cmdAlignLeft.Checked = Janus.Windows.UI.InheritableBoolean.[True]
        Me.cmdAlignLeft.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdAlignLeft.Image = CType(resources.GetObject("cmdAlignLeft.Image"), System.Drawing.Image)
        Me.cmdAlignLeft.ImageIndex = 6
        Me.cmdAlignLeft.Key = "AlignLeft"
        Me.cmdAlignLeft.Name = "cmdAlignLeft"
        Me.cmdAlignLeft.Text = "Align &Left"
        Me.cmdAlignLeft.ToolTipText = "Align Left"
        '
        'cmdAlignCenter
        '
        Me.cmdAlignCenter.CategoryName = "Format"
        Me.cmdAlignCenter.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdAlignCenter.Image = CType(resources.GetObject("cmdAlignCenter.Image"), System.Drawing.Image)
        Me.cmdAlignCenter.ImageIndex = 7
        Me.cmdAlignCenter.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdAlignCenter.Key = "AlignCenter"
        Me.cmdAlignCenter.Name = "cmdAlignCenter"
        Me.cmdAlignCenter.Text = "Align &Center"
        Me.cmdAlignCenter.ToolTipText = "Align Center"
        '
        'cmdAlignRight
        '
        Me.cmdAlignRight.CategoryName = "Format"
        Me.cmdAlignRight.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdAlignRight.Image = CType(resources.GetObject("cmdAlignRight.Image"), System.Drawing.Image)
        Me.cmdAlignRight.ImageIndex = 8
        Me.cmdAlignRight.Key = "AlignRight"
        Me.cmdAlignRight.Name = "cmdAlignRight"
        Me.cmdAlignRight.Text = "Align &Right"
        Me.cmdAlignRight.ToolTipText = "Align Right"
        '
        'cmdFont
        '
        Me.cmdFont.CategoryName = "Format"
        Me.cmdFont.Image = CType(resources.GetObject("cmdFont.Image"), System.Drawing.Image)
        Me.cmdFont.ImageIndex = 12
        Me.cmdFont.Key = "Font"
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.Text = "&Font..."
        '
        'cmdFontColor
        '
        Me.cmdFontColor.CategoryName = "Format"
        Me.cmdFontColor.CommandType = Janus.Windows.UI.CommandBars.CommandType.ColorPickerCommand
        Me.cmdFontColor.ControlValue = System.Drawing.Color.Black
        Me.cmdFontColor.Image = CType(resources.GetObject("cmdFontColor.Image"), System.Drawing.Image)
        Me.cmdFontColor.ImageIndex = 16
        Me.cmdFontColor.ImageReplaceableColor = System.Drawing.Color.Magenta
        Me.cmdFontColor.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdFontColor.Key = "FontColor"
        Me.cmdFontColor.Name = "cmdFontColor"
        Me.cmdFontColor.Text = "Font Color:"
        Me.cmdFontColor.ToolTipText = "Font Color"
        '
        'cmdBullets
        '
        Me.cmdBullets.CategoryName = "Format"
        Me.cmdBullets.Checked = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdBullets.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdBullets.Image = CType(resources.GetObject("cmdBullets.Image"), System.Drawing.Image)
        Me.cmdBullets.ImageIndex = 14
        Me.cmdBullets.Key = "Bullets"
        Me.cmdBullets.Name = "cmdBullets"
        Me.cmdBullets.Text = "Bullets"
        Me.cmdBullets.ToolTipText = "Bullets"
        '
        'cmdRedo
        '
        Me.cmdRedo.CategoryName = "Edit"
        Me.cmdRedo.FrequencyMode = Janus.Windows.UI.CommandBars.FrequencyMode.Always
        Me.cmdRedo.Image = CType(resources.GetObject("cmdRedo.Image"), System.Drawing.Image)
        Me.cmdRedo.ImageIndex = 15
        Me.cmdRedo.Key = "Redo"
        Me.cmdRedo.Name = "cmdRedo"
        Me.cmdRedo.Shortcut = System.Windows.Forms.Shortcut.CtrlY
        Me.cmdRedo.Text = "Redo"
        '
        'cmdFormattingBar
        '
        Me.cmdFormattingBar.Checked = Janus.Windows.UI.InheritableBoolean.[True]
        Me.cmdFormattingBar.CommandType = Janus.Windows.UI.CommandBars.CommandType.ToggleButton
        Me.cmdFormattingBar.Key = "FormattingBar"
        Me.cmdFormattingBar.Name = "cmdFormattingBar"
        Me.cmdFormattingBar.Text = "Format Bar"
        '
        'cmdPrint
        '
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Key = "Print"
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Text = "Print"
        '
        'cmdPreview
        '
        Me.cmdPreview.Key = "Preview"
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Text = "Preview"
        '
        'cmdSpell
        '
        Me.cmdSpell.Key = "Spell"
        Me.cmdSpell.Name = "cmdSpell"
        Me.cmdSpell.Text = "Spell"
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.Cut3, Me.Copy3, Me.Paste3, Me.PasteUnformatted3, Me.Separator12, Me.SelectAll2, Me.Separator14, Me.Undo3, Me.Redo3})
        Me.UiContextMenu1.Key = "Edit"
        '
        'Cut3
        '
        Me.Cut3.Key = "Cut"
        Me.Cut3.Name = "Cut3"
        '
        'Copy3
        '
        Me.Copy3.Key = "Copy"
        Me.Copy3.Name = "Copy3"
        '
        'Paste3
        '
        Me.Paste3.Key = "Paste"
        Me.Paste3.Name = "Paste3"
        '
        'PasteUnformatted3
        '
        Me.PasteUnformatted3.Key = "PasteUnformatted"
        Me.PasteUnformatted3.Name = "PasteUnformatted3"
        '
        'Separator12
        '
        Me.Separator12.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator12.Key = "Separator"
        Me.Separator12.Name = "Separator12"
        '
        'SelectAll2
        '
        Me.SelectAll2.Key = "SelectAll"
        Me.SelectAll2.Name = "SelectAll2"
        '
        'Separator14
        '
        Me.Separator14.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator14.Key = "Separator"
        Me.Separator14.Name = "Separator14"
        '
        'Undo3
        '
        Me.Undo3.Key = "Undo"
        Me.Undo3.Name = "Undo3"
        '
        'Redo3
        '
        Me.Redo3.FrequencyMode = Janus.Windows.UI.CommandBars.FrequencyMode.Always
        Me.Redo3.Key = "Redo"
        Me.Redo3.Name = "Redo3"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 28)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 124)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(608, 28)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 124)
        '
        'TopRebarRTFEditor
        '
        Me.TopRebarRTFEditor.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.jcbFormatting})
        Me.TopRebarRTFEditor.CommandManager = Me.UiCommandManager1
        Me.TopRebarRTFEditor.Controls.Add(Me.jcbFormatting)
        Me.TopRebarRTFEditor.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebarRTFEditor.Location = New System.Drawing.Point(0, 0)
        Me.TopRebarRTFEditor.Name = "TopRebarRTFEditor"
        Me.TopRebarRTFEditor.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Black
        Me.TopRebarRTFEditor.OfficeCustomColor = System.Drawing.Color.White
        Me.TopRebarRTFEditor.Size = New System.Drawing.Size(608, 28)
        Me.TopRebarRTFEditor.UseThemes = Janus.Windows.UI.InheritableBoolean.[True]
        Me.TopRebarRTFEditor.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Edit1
        '
        Me.Edit1.Key = "Edit"
        Me.Edit1.Name = "Edit1"
        '
        'View1
        '
        Me.View1.Key = "View"
        Me.View1.Name = "View1"
        '
        'Format1
        '
        Me.Format1.Key = "Format"
        Me.Format1.Name = "Format1"
        '
        'Separator6
        '
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator6.Key = "Separator"
        Me.Separator6.Name = "Separator6"
        '
        'Cut2
        '
        Me.Cut2.Key = "Cut"
        Me.Cut2.Name = "Cut2"
        '
        'Copy2
        '
        Me.Copy2.Key = "Copy"
        Me.Copy2.Name = "Copy2"
        '
        'Paste2
        '
        Me.Paste2.Key = "Paste"
        Me.Paste2.Name = "Paste2"
        '
        'Separator7
        '
        Me.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator7.Key = "Separator"
        Me.Separator7.Name = "Separator7"
        '
        'Undo2
        '
        Me.Undo2.Key = "Undo"
        Me.Undo2.Name = "Undo2"
        '
        'Redo2
        '
        Me.Redo2.FrequencyMode = Janus.Windows.UI.CommandBars.FrequencyMode.Always
        Me.Redo2.Key = "Redo"
        Me.Redo2.Name = "Redo2"
        '
        'PrintDocument1
        '
        Me.PrintDocument1.OriginAtMargins = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowCurrentPage = True
        Me.PrintDialog1.AllowSelection = True
        Me.PrintDialog1.AllowSomePages = True
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        '
        'ursRTFEditor
        '
        Me.Controls.Add(Me.PanelRTF)
        Me.Controls.Add(Me.TopRebarRTFEditor)
        Me.Name = "ursRTFEditor"
        Me.Size = New System.Drawing.Size(608, 152)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.jcbFormatting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebarRTFEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebarRTFEditor.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
