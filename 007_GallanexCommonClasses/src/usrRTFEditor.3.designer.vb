Partial Class usrRTFEditor
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrRTFEditor))
        Dim EditCommandCategory As Janus.Windows.UI.CommandBars.UICommandCategory = New Janus.Windows.UI.CommandBars.UICommandCategory
        Dim FormatCommandCategory As Janus.Windows.UI.CommandBars.UICommandCategory = New Janus.Windows.UI.CommandBars.UICommandCategory
        Me.PanelRTF = New System.Windows.Forms.Panel
        Me.RichTextBox1 = New Gallanex.Common.Classes.RichTextBoxEx
        Me.smallImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.jcbFormatting = New Janus.Windows.UI.CommandBars.UICommandBar
        Me.cmdInsert1 = New Janus.Windows.UI.CommandBars.UICommand("mnuInsert_Document")
        Me.mnuFindInsert1 = New Janus.Windows.UI.CommandBars.UICommand("mnuFindInsert")
        Me.mnuInset_dateTime2 = New Janus.Windows.UI.CommandBars.UICommand("mnuInset_dateTime")
        Me.Separator15 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Cut3 = New Janus.Windows.UI.CommandBars.UICommand("Cut")
        Me.Copy3 = New Janus.Windows.UI.CommandBars.UICommand("Copy")
        Me.Paste3 = New Janus.Windows.UI.CommandBars.UICommand("Paste")
        Me.Separator20 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Spell1 = New Janus.Windows.UI.CommandBars.UICommand("Spell")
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
        Me.mnuFont = New Janus.Windows.UI.CommandBars.UICommand("mnuFont")
        Me.Font3 = New Janus.Windows.UI.CommandBars.UICommand("Font")
        Me.Separator18 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.FontBold3 = New Janus.Windows.UI.CommandBars.UICommand("FontBold")
        Me.FontItalic3 = New Janus.Windows.UI.CommandBars.UICommand("FontItalic")
        Me.FontUnderline3 = New Janus.Windows.UI.CommandBars.UICommand("FontUnderline")
        Me.FontStrikethru1 = New Janus.Windows.UI.CommandBars.UICommand("FontStrikethru")
        Me.Separator19 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.AlignLeft3 = New Janus.Windows.UI.CommandBars.UICommand("AlignLeft")
        Me.AlignCenter3 = New Janus.Windows.UI.CommandBars.UICommand("AlignCenter")
        Me.AlignCenter4 = New Janus.Windows.UI.CommandBars.UICommand("AlignCenter")
        Me.cmdFont = New Janus.Windows.UI.CommandBars.UICommand("Font")
        Me.cmdFontColor = New Janus.Windows.UI.CommandBars.UICommand("FontColor")
        Me.cmdBullets = New Janus.Windows.UI.CommandBars.UICommand("Bullets")
        Me.cmdRedo = New Janus.Windows.UI.CommandBars.UICommand("Redo")
        Me.cmdFormattingBar = New Janus.Windows.UI.CommandBars.UICommand("FormattingBar")
        Me.cmdPrint = New Janus.Windows.UI.CommandBars.UICommand("Print")
        Me.cmdPreview = New Janus.Windows.UI.CommandBars.UICommand("Preview")
        Me.cmdSpell = New Janus.Windows.UI.CommandBars.UICommand("Spell")
        Me.mnuNote_Save = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Save")
        Me.mnuNote_Cancel = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Cancel")
        Me.mnuEdit = New Janus.Windows.UI.CommandBars.UICommand("mnuEdit")
        Me.mnuNote = New Janus.Windows.UI.CommandBars.UICommand("mnuNote")
        Me.mnuNote_New1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_New")
        Me.mnuNote_Save1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Save")
        Me.mnuNote_Cancel1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Cancel")
        Me.mnuNote_Delete1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Delete")
        Me.Separator12 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuNote_Color1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Color")
        Me.mnuNote_Color = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Color")
        Me.mnuNote_Delete = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Delete")
        Me.mnuNote_Close = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Close")
        Me.mnuNote_New = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_New")
        Me.mnuInsert_Document = New Janus.Windows.UI.CommandBars.UICommand("mnuInsert_Document")
        Me.mnuInset_dateTime = New Janus.Windows.UI.CommandBars.UICommand("mnuInset_dateTime")
        Me.mnuInset_ShortDate1 = New Janus.Windows.UI.CommandBars.UICommand("mnuInset_ShortDate")
        Me.mnuInset_Longdate1 = New Janus.Windows.UI.CommandBars.UICommand("mnuInset_Longdate")
        Me.mnuInset_LongdateTime1 = New Janus.Windows.UI.CommandBars.UICommand("mnuInset_LongdateTime")
        Me.mnuInset_ShortdateTime1 = New Janus.Windows.UI.CommandBars.UICommand("mnuInset_ShortdateTime")
        Me.mnuInset_ShortDate = New Janus.Windows.UI.CommandBars.UICommand("mnuInset_ShortDate")
        Me.mnuInset_ShortdateTime = New Janus.Windows.UI.CommandBars.UICommand("mnuInset_ShortdateTime")
        Me.mnuInset_Longdate = New Janus.Windows.UI.CommandBars.UICommand("mnuInset_Longdate")
        Me.mnuInset_LongdateTime = New Janus.Windows.UI.CommandBars.UICommand("mnuInset_LongdateTime")
        Me.mnuFindInsert = New Janus.Windows.UI.CommandBars.UICommand("mnuFindInsert")
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuInsert1 = New Janus.Windows.UI.CommandBars.UICommand("mnuInsert_Document")
        Me.mnuInset_dateTime1 = New Janus.Windows.UI.CommandBars.UICommand("mnuInset_dateTime")
        Me.Separator14 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Cut4 = New Janus.Windows.UI.CommandBars.UICommand("Cut")
        Me.Paste4 = New Janus.Windows.UI.CommandBars.UICommand("Paste")
        Me.Copy5 = New Janus.Windows.UI.CommandBars.UICommand("Copy")
        Me.Separator21 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Font2 = New Janus.Windows.UI.CommandBars.UICommand("Font")
        Me.FontColor3 = New Janus.Windows.UI.CommandBars.UICommand("FontColor")
        Me.Separator17 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.AlignLeft4 = New Janus.Windows.UI.CommandBars.UICommand("AlignLeft")
        Me.AlignCenter5 = New Janus.Windows.UI.CommandBars.UICommand("AlignCenter")
        Me.Copy4 = New Janus.Windows.UI.CommandBars.UICommand("Copy")
        Me.AlignRight3 = New Janus.Windows.UI.CommandBars.UICommand("AlignRight")
        Me.Separator16 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.FormattingBar2 = New Janus.Windows.UI.CommandBars.UICommand("FormattingBar")
        Me.Print2 = New Janus.Windows.UI.CommandBars.UICommand("Print")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnuSave1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Save")
        Me.mnuCancel1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Cancel")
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
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.PanelRTF.SuspendLayout()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.jcbFormatting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopRebar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelRTF
        '
        Me.PanelRTF.BackColor = System.Drawing.Color.Transparent
        Me.PanelRTF.Controls.Add(Me.RichTextBox1)
        Me.PanelRTF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRTF.Location = New System.Drawing.Point(0, 28)
        Me.PanelRTF.Name = "PanelRTF"
        Me.PanelRTF.Padding = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.PanelRTF.Size = New System.Drawing.Size(608, 124)
        Me.PanelRTF.TabIndex = 1
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.Color.White
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.EnableAutoDragDrop = True
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.HideSelection = False
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 6)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox1.Size = New System.Drawing.Size(608, 118)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = ""
        '
        'smallImageList
        '
        Me.smallImageList.ImageStream = CType(resources.GetObject("smallImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.smallImageList.TransparentColor = System.Drawing.Color.Magenta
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
        Me.smallImageList.Images.SetKeyName(16, "cmdFontColor.Image.png")
        Me.smallImageList.Images.SetKeyName(17, "SpellCheck.bmp")
        Me.smallImageList.Images.SetKeyName(18, "ACT_Print.bmp")
        Me.smallImageList.Images.SetKeyName(19, "Delete.bmp")
        Me.smallImageList.Images.SetKeyName(20, "Save.bmp")
        Me.smallImageList.Images.SetKeyName(21, "new.bmp")
        Me.smallImageList.Images.SetKeyName(22, "Cancel.bmp")
        Me.smallImageList.Images.SetKeyName(23, "ColorRules.ico")
        Me.smallImageList.Images.SetKeyName(24, "Insert_Date.bmp")
        Me.smallImageList.Images.SetKeyName(25, "Insert_Document.bmp")
        Me.smallImageList.Images.SetKeyName(26, "FindInsert.bmp")
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        EditCommandCategory.CategoryName = "Edit"
        FormatCommandCategory.CategoryName = "Format"
        Me.UiCommandManager1.Categories.AddRange(New Janus.Windows.UI.CommandBars.UICommandCategory() {EditCommandCategory, FormatCommandCategory})
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.jcbFormatting})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdEdit, Me.cmdView, Me.cmdUndo, Me.cmdCopy, Me.cmdCut, Me.cmdPaste, Me.cmdPasteUnformatted, Me.cmdSelectAll, Me.cmdClear, Me.cmdFind, Me.cmdFormat, Me.cmdFontName, Me.cmdFontSize, Me.cmdFontBold, Me.cmdFontItalic, Me.cmdFontUnderline, Me.cmdFontStrikethru, Me.cmdAlignLeft, Me.cmdAlignCenter, Me.cmdAlignRight, Me.mnuFont, Me.cmdFont, Me.cmdFontColor, Me.cmdBullets, Me.cmdRedo, Me.cmdFormattingBar, Me.cmdPrint, Me.cmdPreview, Me.cmdSpell, Me.mnuNote_Save, Me.mnuNote_Cancel, Me.mnuEdit, Me.mnuNote, Me.mnuNote_Color, Me.mnuNote_Delete, Me.mnuNote_Close, Me.mnuNote_New, Me.mnuInsert_Document, Me.mnuInset_dateTime, Me.mnuInset_ShortDate, Me.mnuInset_ShortdateTime, Me.mnuInset_Longdate, Me.mnuInset_LongdateTime, Me.mnuFindInsert})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        Me.UiCommandManager1.DaysForInfrequency = 5
        Me.UiCommandManager1.Id = New System.Guid("54127ad9-d730-472c-a4ae-c2a19817b96f")
        Me.UiCommandManager1.ImageList = Me.smallImageList
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Silver
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.UseThemes = False
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeXP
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
        Me.jcbFormatting.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.cmdInsert1, Me.mnuFindInsert1, Me.mnuInset_dateTime2, Me.Separator15, Me.Cut3, Me.Copy3, Me.Paste3, Me.Separator20, Me.Spell1, Me.Print1, Me.Find2, Me.Separator13, Me.FontName1, Me.FontSize1, Me.Separator8, Me.FontColor2, Me.Separator11, Me.FontBold1, Me.FontItalic1, Me.FontUnderline1, Me.Separator9, Me.AlignLeft2, Me.AlignCenter2, Me.AlignRight2, Me.Separator10, Me.Bullets1})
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
        Me.jcbFormatting.View = Janus.Windows.UI.CommandBars.View.Toolbar
        Me.jcbFormatting.Wrappable = Janus.Windows.UI.InheritableBoolean.[False]
        '
        'cmdInsert1
        '
        Me.cmdInsert1.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.ImageAndText
        Me.cmdInsert1.Key = "mnuInsert_Document"
        Me.cmdInsert1.Name = "cmdInsert1"
        '
        'mnuFindInsert1
        '
        Me.mnuFindInsert1.Key = "mnuFindInsert"
        Me.mnuFindInsert1.Name = "mnuFindInsert1"
        '
        'mnuInset_dateTime2
        '
        Me.mnuInset_dateTime2.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
        Me.mnuInset_dateTime2.Key = "mnuInset_dateTime"
        Me.mnuInset_dateTime2.Name = "mnuInset_dateTime2"
        Me.mnuInset_dateTime2.Text = "Date"
        '
        'Separator15
        '
        Me.Separator15.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
        Me.Separator15.Key = "Separator"
        Me.Separator15.Name = "Separator15"
        '
        'Cut3
        '
        Me.Cut3.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
        Me.Cut3.Key = "Cut"
        Me.Cut3.Name = "Cut3"
        '
        'Copy3
        '
        Me.Copy3.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
        Me.Copy3.Key = "Copy"
        Me.Copy3.Name = "Copy3"
        '
        'Paste3
        '
        Me.Paste3.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Text
        Me.Paste3.Key = "Paste"
        Me.Paste3.Name = "Paste3"
        '
        'Separator20
        '
        Me.Separator20.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
        Me.Separator20.Key = "Separator"
        Me.Separator20.Name = "Separator20"
        '
        'Spell1
        '
        Me.Spell1.Key = "Spell"
        Me.Spell1.Name = "Spell1"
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
        Me.Separator13.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
        Me.Separator13.Key = "Separator"
        Me.Separator13.Name = "Separator13"
        '
        'FontName1
        '
        Me.FontName1.ControlWidth = 100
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
        Me.Separator8.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
        Me.Separator8.Key = "Separator"
        Me.Separator8.Name = "Separator8"
        '
        'FontColor2
        '
        Me.FontColor2.ControlValue = CType(System.Drawing.Color.Black, Object)
        Me.FontColor2.Key = "FontColor"
        Me.FontColor2.Name = "FontColor2"
        '
        'Separator11
        '
        Me.Separator11.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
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
        'Separator9
        '
        Me.Separator9.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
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
        Me.Separator10.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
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
        Me.cmdEdit.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.DropDown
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
        Me.Redo1.Key = "Redo"
        Me.Redo1.Name = "Redo1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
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
        Me.Separator2.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
        '
        'Clear1
        '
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
        Me.Separator3.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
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
        Me.cmdView.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.DropDown
        Me.cmdView.Key = "View"
        Me.cmdView.MergeType = Janus.Windows.UI.CommandBars.CommandMergeType.MergeItems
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
        Me.cmdUndo.Text = "&Undo"
        '
        'cmdCopy
        '
        Me.cmdCopy.CategoryName = "Edit"
        Me.cmdCopy.ImageIndex = 1
        Me.cmdCopy.Key = "Copy"
        Me.cmdCopy.Name = "cmdCopy"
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
        Me.cmdFind.Text = "&Find..."
        Me.cmdFind.ToolTipText = "Find"
        '
        'cmdFormat
        '
        Me.cmdFormat.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.Font1, Me.Separator4, Me.AlignLeft1, Me.AlignCenter1, Me.AlignRight1, Me.Separator5, Me.FontColor1})
        Me.cmdFormat.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.DropDown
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
        Me.Separator4.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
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
        Me.Separator5.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
        Me.Separator5.Key = "Separator"
        Me.Separator5.Name = "Separator5"
        '
        'FontColor1
        '
        Me.FontColor1.ControlValue = CType(System.Drawing.Color.Black, Object)
        Me.FontColor1.Key = "FontColor"
        Me.FontColor1.Name = "FontColor1"
        '
        'cmdFontName
        '
        Me.cmdFontName.CategoryName = "Format"
        Me.cmdFontName.CommandType = Janus.Windows.UI.CommandBars.CommandType.Combo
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
        Me.cmdFontSize.CommandType = Janus.Windows.UI.CommandBars.CommandType.Spin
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
        Me.cmdFontBold.CommandType = Janus.Windows.UI.CommandBars.CommandType.CheckButton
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
        Me.cmdFontItalic.Checked = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdFontItalic.CommandType = Janus.Windows.UI.CommandBars.CommandType.CheckButton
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
        Me.cmdFontUnderline.Checked = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdFontUnderline.CommandType = Janus.Windows.UI.CommandBars.CommandType.CheckButton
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
        Me.cmdAlignLeft.CommandType = Janus.Windows.UI.CommandBars.CommandType.CheckButton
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
        Me.cmdAlignCenter.CommandType = Janus.Windows.UI.CommandBars.CommandType.CheckButton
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
        Me.cmdAlignRight.CommandType = Janus.Windows.UI.CommandBars.CommandType.CheckButton
        Me.cmdAlignRight.Image = CType(resources.GetObject("cmdAlignRight.Image"), System.Drawing.Image)
        Me.cmdAlignRight.ImageIndex = 8
        Me.cmdAlignRight.Key = "AlignRight"
        Me.cmdAlignRight.Name = "cmdAlignRight"
        Me.cmdAlignRight.Text = "Align &Right"
        Me.cmdAlignRight.ToolTipText = "Align Right"
        '
        'mnuFont
        '
        Me.mnuFont.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.Font3, Me.Separator18, Me.FontBold3, Me.FontItalic3, Me.FontUnderline3, Me.FontStrikethru1, Me.Separator19, Me.AlignLeft3, Me.AlignCenter3, Me.AlignCenter4})
        Me.mnuFont.Key = "mnuFont"
        Me.mnuFont.Name = "mnuFont"
        Me.mnuFont.Text = "Font"
        '
        'Font3
        '
        Me.Font3.Key = "Font"
        Me.Font3.Name = "Font3"
        '
        'Separator18
        '
        Me.Separator18.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
        Me.Separator18.Key = "Separator"
        Me.Separator18.Name = "Separator18"
        '
        'FontBold3
        '
        Me.FontBold3.Key = "FontBold"
        Me.FontBold3.Name = "FontBold3"
        '
        'FontItalic3
        '
        Me.FontItalic3.Key = "FontItalic"
        Me.FontItalic3.Name = "FontItalic3"
        '
        'FontUnderline3
        '
        Me.FontUnderline3.Key = "FontUnderline"
        Me.FontUnderline3.Name = "FontUnderline3"
        '
        'FontStrikethru1
        '
        Me.FontStrikethru1.Key = "FontStrikethru"
        Me.FontStrikethru1.Name = "FontStrikethru1"
        '
        'Separator19
        '
        Me.Separator19.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
        Me.Separator19.Key = "Separator"
        Me.Separator19.Name = "Separator19"
        '
        'AlignLeft3
        '
        Me.AlignLeft3.Key = "AlignLeft"
        Me.AlignLeft3.Name = "AlignLeft3"
        '
        'AlignCenter3
        '
        Me.AlignCenter3.Key = "AlignCenter"
        Me.AlignCenter3.Name = "AlignCenter3"
        '
        'AlignCenter4
        '
        Me.AlignCenter4.Key = "AlignCenter"
        Me.AlignCenter4.Name = "AlignCenter4"
        '
        'cmdFont
        '
        Me.cmdFont.CategoryName = "Format"
        Me.cmdFont.Image = CType(resources.GetObject("cmdFont.Image"), System.Drawing.Image)
        Me.cmdFont.ImageIndex = 12
        Me.cmdFont.Key = "Font"
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.Text = "&Change Font..."
        '
        'cmdFontColor
        '
        Me.cmdFontColor.CategoryName = "Format"
        Me.cmdFontColor.CommandType = Janus.Windows.UI.CommandBars.CommandType.ColorPicker
        Me.cmdFontColor.ControlValue = CType(System.Drawing.Color.Black, Object)
        Me.cmdFontColor.ImageKey = "cmdFontColor.Image.png"
        Me.cmdFontColor.ImageReplaceableColor = System.Drawing.Color.White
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
        Me.cmdBullets.CommandType = Janus.Windows.UI.CommandBars.CommandType.CheckButton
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
        Me.cmdRedo.Image = CType(resources.GetObject("cmdRedo.Image"), System.Drawing.Image)
        Me.cmdRedo.ImageIndex = 15
        Me.cmdRedo.Key = "Redo"
        Me.cmdRedo.Name = "cmdRedo"
        Me.cmdRedo.Shortcut = System.Windows.Forms.Shortcut.CtrlY
        Me.cmdRedo.Text = "Redo"
        '
        'cmdFormattingBar
        '
        Me.cmdFormattingBar.Checked = Janus.Windows.UI.InheritableBoolean.[False]
        Me.cmdFormattingBar.CommandType = Janus.Windows.UI.CommandBars.CommandType.CheckButton
        Me.cmdFormattingBar.Key = "FormattingBar"
        Me.cmdFormattingBar.Name = "cmdFormattingBar"
        Me.cmdFormattingBar.Text = "ToolBar"
        '
        'cmdPrint
        '
        Me.cmdPrint.ImageKey = "ACT_Print.bmp"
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
        Me.cmdSpell.ImageKey = "SpellCheck.bmp"
        Me.cmdSpell.Key = "Spell"
        Me.cmdSpell.Name = "cmdSpell"
        Me.cmdSpell.Text = "Spell"
        '
        'mnuNote_Save
        '
        Me.mnuNote_Save.ImageKey = "Save.bmp"
        Me.mnuNote_Save.Key = "mnuNote_Save"
        Me.mnuNote_Save.Name = "mnuNote_Save"
        Me.mnuNote_Save.Text = "Save"
        '
        'mnuNote_Cancel
        '
        Me.mnuNote_Cancel.ImageKey = "Cancel.bmp"
        Me.mnuNote_Cancel.Key = "mnuNote_Cancel"
        Me.mnuNote_Cancel.Name = "mnuNote_Cancel"
        Me.mnuNote_Cancel.Text = "Cancel"
        '
        'mnuEdit
        '
        Me.mnuEdit.Key = "mnuEdit"
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Text = "Edit"
        '
        'mnuNote
        '
        Me.mnuNote.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNote_New1, Me.mnuNote_Save1, Me.mnuNote_Cancel1, Me.mnuNote_Delete1, Me.Separator12, Me.mnuNote_Color1})
        Me.mnuNote.Key = "mnuNote"
        Me.mnuNote.Name = "mnuNote"
        Me.mnuNote.Text = "Note"
        '
        'mnuNote_New1
        '
        Me.mnuNote_New1.Key = "mnuNote_New"
        Me.mnuNote_New1.Name = "mnuNote_New1"
        '
        'mnuNote_Save1
        '
        Me.mnuNote_Save1.Key = "mnuNote_Save"
        Me.mnuNote_Save1.Name = "mnuNote_Save1"
        '
        'mnuNote_Cancel1
        '
        Me.mnuNote_Cancel1.Key = "mnuNote_Cancel"
        Me.mnuNote_Cancel1.Name = "mnuNote_Cancel1"
        '
        'mnuNote_Delete1
        '
        Me.mnuNote_Delete1.Key = "mnuNote_Delete"
        Me.mnuNote_Delete1.Name = "mnuNote_Delete1"
        '
        'Separator12
        '
        Me.Separator12.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
        Me.Separator12.Key = "Separator"
        Me.Separator12.Name = "Separator12"
        '
        'mnuNote_Color1
        '
        Me.mnuNote_Color1.Key = "mnuNote_Color"
        Me.mnuNote_Color1.Name = "mnuNote_Color1"
        '
        'mnuNote_Color
        '
        Me.mnuNote_Color.Key = "mnuNote_Color"
        Me.mnuNote_Color.Name = "mnuNote_Color"
        Me.mnuNote_Color.Text = "Background Color..."
        '
        'mnuNote_Delete
        '
        Me.mnuNote_Delete.ImageIndex = 19
        Me.mnuNote_Delete.Key = "mnuNote_Delete"
        Me.mnuNote_Delete.Name = "mnuNote_Delete"
        Me.mnuNote_Delete.Text = "Delete"
        '
        'mnuNote_Close
        '
        Me.mnuNote_Close.Key = "mnuNote_Close"
        Me.mnuNote_Close.Name = "mnuNote_Close"
        Me.mnuNote_Close.Text = "Close"
        '
        'mnuNote_New
        '
        Me.mnuNote_New.ImageKey = "new.bmp"
        Me.mnuNote_New.Key = "mnuNote_New"
        Me.mnuNote_New.Name = "mnuNote_New"
        Me.mnuNote_New.Text = "New Note..."
        '
        'mnuInsert_Document
        '
        Me.mnuInsert_Document.ImageIndex = 25
        Me.mnuInsert_Document.Key = "mnuInsert_Document"
        Me.mnuInsert_Document.Name = "mnuInsert_Document"
        Me.mnuInsert_Document.Text = "Insert"
        Me.mnuInsert_Document.ToolTipText = "Insert document..."
        '
        'mnuInset_dateTime
        '
        Me.mnuInset_dateTime.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuInset_ShortDate1, Me.mnuInset_Longdate1, Me.mnuInset_LongdateTime1, Me.mnuInset_ShortdateTime1})
        Me.mnuInset_dateTime.ImageIndex = 24
        Me.mnuInset_dateTime.Key = "mnuInset_dateTime"
        Me.mnuInset_dateTime.Name = "mnuInset_dateTime"
        Me.mnuInset_dateTime.Text = "Insert Date, Time and User"
        '
        'mnuInset_ShortDate1
        '
        Me.mnuInset_ShortDate1.Key = "mnuInset_ShortDate"
        Me.mnuInset_ShortDate1.Name = "mnuInset_ShortDate1"
        '
        'mnuInset_Longdate1
        '
        Me.mnuInset_Longdate1.Key = "mnuInset_Longdate"
        Me.mnuInset_Longdate1.Name = "mnuInset_Longdate1"
        '
        'mnuInset_LongdateTime1
        '
        Me.mnuInset_LongdateTime1.Key = "mnuInset_LongdateTime"
        Me.mnuInset_LongdateTime1.Name = "mnuInset_LongdateTime1"
        '
        'mnuInset_ShortdateTime1
        '
        Me.mnuInset_ShortdateTime1.Key = "mnuInset_ShortdateTime"
        Me.mnuInset_ShortdateTime1.Name = "mnuInset_ShortdateTime1"
        '
        'mnuInset_ShortDate
        '
        Me.mnuInset_ShortDate.Key = "mnuInset_ShortDate"
        Me.mnuInset_ShortDate.Name = "mnuInset_ShortDate"
        Me.mnuInset_ShortDate.Text = "Short Date"
        '
        'mnuInset_ShortdateTime
        '
        Me.mnuInset_ShortdateTime.Key = "mnuInset_ShortdateTime"
        Me.mnuInset_ShortdateTime.Name = "mnuInset_ShortdateTime"
        Me.mnuInset_ShortdateTime.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mnuInset_ShortdateTime.Text = "Short Date, Time and User"
        '
        'mnuInset_Longdate
        '
        Me.mnuInset_Longdate.Key = "mnuInset_Longdate"
        Me.mnuInset_Longdate.Name = "mnuInset_Longdate"
        Me.mnuInset_Longdate.Text = "Long Date"
        '
        'mnuInset_LongdateTime
        '
        Me.mnuInset_LongdateTime.Key = "mnuInset_LongdateTime"
        Me.mnuInset_LongdateTime.Name = "mnuInset_LongdateTime"
        Me.mnuInset_LongdateTime.Text = "Long Date and Time"
        '
        'mnuFindInsert
        '
        Me.mnuFindInsert.ImageKey = "FindInsert.bmp"
        Me.mnuFindInsert.Key = "mnuFindInsert"
        Me.mnuFindInsert.Name = "mnuFindInsert"
        Me.mnuFindInsert.Shortcut = System.Windows.Forms.Shortcut.F3
        Me.mnuFindInsert.Text = "Find Next <<Insert>> (F3)"
        Me.mnuFindInsert.ToolTipText = "Find Next <<Insert>> (F3)"
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuInsert1, Me.mnuInset_dateTime1, Me.Separator14, Me.Cut4, Me.Paste4, Me.Copy5, Me.Separator21, Me.Font2, Me.FontColor3, Me.Separator17, Me.AlignLeft4, Me.AlignCenter5, Me.Copy4, Me.AlignRight3, Me.Separator16, Me.FormattingBar2, Me.Print2})
        Me.UiContextMenu1.Key = "Edit"
        Me.UiContextMenu1.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeXP
        '
        'mnuInsert1
        '
        Me.mnuInsert1.Key = "mnuInsert_Document"
        Me.mnuInsert1.Name = "mnuInsert1"
        Me.mnuInsert1.Text = "Insert Document"
        Me.mnuInsert1.ToolTipText = "Insert document..."
        '
        'mnuInset_dateTime1
        '
        Me.mnuInset_dateTime1.Key = "mnuInset_dateTime"
        Me.mnuInset_dateTime1.Name = "mnuInset_dateTime1"
        '
        'Separator14
        '
        Me.Separator14.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
        Me.Separator14.Key = "Separator"
        Me.Separator14.Name = "Separator14"
        '
        'Cut4
        '
        Me.Cut4.Key = "Cut"
        Me.Cut4.Name = "Cut4"
        '
        'Paste4
        '
        Me.Paste4.Key = "Paste"
        Me.Paste4.Name = "Paste4"
        '
        'Copy5
        '
        Me.Copy5.Key = "Copy"
        Me.Copy5.Name = "Copy5"
        '
        'Separator21
        '
        Me.Separator21.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
        Me.Separator21.Key = "Separator"
        Me.Separator21.Name = "Separator21"
        '
        'Font2
        '
        Me.Font2.Key = "Font"
        Me.Font2.Name = "Font2"
        '
        'FontColor3
        '
        Me.FontColor3.ControlValue = CType(System.Drawing.Color.Black, Object)
        Me.FontColor3.Key = "FontColor"
        Me.FontColor3.Name = "FontColor3"
        '
        'Separator17
        '
        Me.Separator17.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
        Me.Separator17.Key = "Separator"
        Me.Separator17.Name = "Separator17"
        '
        'AlignLeft4
        '
        Me.AlignLeft4.Key = "AlignLeft"
        Me.AlignLeft4.Name = "AlignLeft4"
        '
        'AlignCenter5
        '
        Me.AlignCenter5.Key = "AlignCenter"
        Me.AlignCenter5.Name = "AlignCenter5"
        '
        'Copy4
        '
        Me.Copy4.Key = "Copy"
        Me.Copy4.Name = "Copy4"
        '
        'AlignRight3
        '
        Me.AlignRight3.Key = "AlignRight"
        Me.AlignRight3.Name = "AlignRight3"
        '
        'Separator16
        '
        Me.Separator16.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
        Me.Separator16.Key = "Separator"
        Me.Separator16.Name = "Separator16"
        '
        'FormattingBar2
        '
        Me.FormattingBar2.Key = "FormattingBar"
        Me.FormattingBar2.Name = "FormattingBar2"
        '
        'Print2
        '
        Me.Print2.Key = "Print"
        Me.Print2.Name = "Print2"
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
        'TopRebar1
        '
        Me.TopRebar1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.jcbFormatting})
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Controls.Add(Me.jcbFormatting)
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Silver
        Me.TopRebar1.Size = New System.Drawing.Size(608, 28)
        Me.TopRebar1.UseThemes = Janus.Windows.UI.InheritableBoolean.[True]
        Me.TopRebar1.VisualStyle = Janus.Windows.UI.VisualStyle.OfficeXP
        '
        'mnuSave1
        '
        Me.mnuSave1.Key = "mnuNote_Save"
        Me.mnuSave1.Name = "mnuSave1"
        '
        'mnuCancel1
        '
        Me.mnuCancel1.Key = "mnuNote_Cancel"
        Me.mnuCancel1.Name = "mnuCancel1"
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
        Me.Separator6.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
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
        Me.Separator7.CommandType = Janus.Windows.UI.CommandBars.CommandType.MenuSeparator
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
        Me.Redo2.FrequencyMode = Janus.Windows.UI.CommandBars.FrequencyMode.Infrequent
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
        'usrRTFEditor
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelRTF)
        Me.Controls.Add(Me.TopRebar1)
        Me.Name = "usrRTFEditor"
        Me.Size = New System.Drawing.Size(608, 152)
        Me.PanelRTF.ResumeLayout(False)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.jcbFormatting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
