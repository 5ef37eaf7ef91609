<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmHTMLEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.htmlEditControl1 = New Zoople.HTMLEditControl()
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.newToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.openToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.saveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cutToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.copyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.pasteToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.AlignLeftToolstripButton = New System.Windows.Forms.ToolStripButton()
        Me.AlignCenterToolstripButton = New System.Windows.Forms.ToolStripButton()
        Me.AlignRightToolstripButton = New System.Windows.Forms.ToolStripButton()
        Me.AlignFullToolstripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.BoldtoolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ItalictoolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.UnderlinetoolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.HighlightColorToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ForeColorToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertImageToolstripButton = New System.Windows.Forms.ToolStripButton()
        Me.RemoveFormattingToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.tsInsertFields = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.menuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.fileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.newToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.openToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.saveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.printToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.printPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.exitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.editToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.undoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.redoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.copyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.selectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertFieldsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.helpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.aboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lstFields = New System.Windows.Forms.ListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnInsertField = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.toolStrip1.SuspendLayout()
        Me.menuStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'htmlEditControl1
        '
        Me.htmlEditControl1.AcceptsReturn = True
        Me.htmlEditControl1.AllowDrop = True
        Me.htmlEditControl1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.htmlEditControl1.BaseURL = Nothing
        Me.htmlEditControl1.CleanMSWordHTMLOnPaste = True
        Me.htmlEditControl1.CodeEditor.Enabled = True
        Me.htmlEditControl1.CodeEditor.Font = New System.Drawing.Font("Courier New", 10.0!)
        Me.htmlEditControl1.CodeEditor.Locked = False
        Me.htmlEditControl1.CodeEditor.TabWidth = 720
        Me.htmlEditControl1.CodeEditor.WordWrap = False
        Me.htmlEditControl1.CSSText = Nothing
        Me.htmlEditControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.htmlEditControl1.DocumentHTML = Nothing
        Me.htmlEditControl1.EnableInlineSpelling = False
        Me.htmlEditControl1.FontSizesList = Nothing
        Me.htmlEditControl1.FontsList = Nothing
        Me.htmlEditControl1.HiddenButtons = Nothing
        Me.htmlEditControl1.ImageStorageLocation = Nothing
        Me.htmlEditControl1.InCodeView = False
        Me.htmlEditControl1.IndentAmount = 2
        Me.htmlEditControl1.IndentsUseBlockuote = False
        Me.htmlEditControl1.LanguageFile = Nothing
        Me.htmlEditControl1.LicenceActivationKey = "YOUR-LICENCE-ACTIVATION-KEY"
        Me.htmlEditControl1.LicenceKey = "YOUR-LICENCE-KEY"
        Me.htmlEditControl1.LicenceKeyInlineSpelling = Nothing
        Me.htmlEditControl1.Location = New System.Drawing.Point(0, 0)
        Me.htmlEditControl1.Name = "htmlEditControl1"
        Me.htmlEditControl1.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.htmlEditControl1.Size = New System.Drawing.Size(995, 579)
        Me.htmlEditControl1.TabIndex = 1
        Me.htmlEditControl1.ToolstripImageScalingSize = New System.Drawing.Size(16, 16)
        Me.htmlEditControl1.UseParagraphAsDefault = True
        '
        'toolStrip1
        '
        Me.toolStrip1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.newToolStripButton, Me.openToolStripButton, Me.saveToolStripButton, Me.toolStripSeparator6, Me.cutToolStripButton, Me.copyToolStripButton, Me.pasteToolStripButton, Me.toolStripSeparator7, Me.AlignLeftToolstripButton, Me.AlignCenterToolstripButton, Me.AlignRightToolstripButton, Me.AlignFullToolstripButton, Me.toolStripSeparator8, Me.BoldtoolStripButton, Me.ItalictoolStripButton, Me.UnderlinetoolStripButton, Me.toolStripSeparator9, Me.HighlightColorToolStripButton, Me.ForeColorToolStripButton, Me.toolStripSeparator11, Me.toolStripButton1, Me.toolStripSeparator10, Me.InsertImageToolstripButton, Me.RemoveFormattingToolStripButton, Me.tsInsertFields, Me.ToolStripButton3, Me.ToolStripButton2})
        Me.toolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.toolStrip1.Size = New System.Drawing.Size(1217, 25)
        Me.toolStrip1.TabIndex = 2
        Me.toolStrip1.Text = "toolStrip1"
        '
        'newToolStripButton
        '
        Me.newToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.newToolStripButton.Image = My.Resources.Resources.tb_New
        Me.newToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.newToolStripButton.Name = "newToolStripButton"
        Me.newToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.newToolStripButton.Text = "&New"
        '
        'openToolStripButton
        '
        Me.openToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.openToolStripButton.Image = My.Resources.Resources.tb_open
        Me.openToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.openToolStripButton.Name = "openToolStripButton"
        Me.openToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.openToolStripButton.Text = "&Open"
        '
        'saveToolStripButton
        '
        Me.saveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.saveToolStripButton.Image = My.Resources.Resources.tb_Save
        Me.saveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.saveToolStripButton.Name = "saveToolStripButton"
        Me.saveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.saveToolStripButton.Text = "&Save"
        '
        'toolStripSeparator6
        '
        Me.toolStripSeparator6.Name = "toolStripSeparator6"
        Me.toolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'cutToolStripButton
        '
        Me.cutToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cutToolStripButton.Image = My.Resources.Resources.cut
        Me.cutToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cutToolStripButton.Name = "cutToolStripButton"
        Me.cutToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.cutToolStripButton.Text = "C&ut"
        '
        'copyToolStripButton
        '
        Me.copyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.copyToolStripButton.Image = My.Resources.Resources.page_white_copy
        Me.copyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.copyToolStripButton.Name = "copyToolStripButton"
        Me.copyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.copyToolStripButton.Text = "&Copy"
        '
        'pasteToolStripButton
        '
        Me.pasteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.pasteToolStripButton.Image = My.Resources.Resources.paste_plain
        Me.pasteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.pasteToolStripButton.Name = "pasteToolStripButton"
        Me.pasteToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.pasteToolStripButton.Text = "&Paste"
        '
        'toolStripSeparator7
        '
        Me.toolStripSeparator7.Name = "toolStripSeparator7"
        Me.toolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'AlignLeftToolstripButton
        '
        Me.AlignLeftToolstripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AlignLeftToolstripButton.Image = My.Resources.Resources.txt_align_left
        Me.AlignLeftToolstripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AlignLeftToolstripButton.Name = "AlignLeftToolstripButton"
        Me.AlignLeftToolstripButton.Size = New System.Drawing.Size(23, 22)
        Me.AlignLeftToolstripButton.Text = "Align Left"
        '
        'AlignCenterToolstripButton
        '
        Me.AlignCenterToolstripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AlignCenterToolstripButton.Image = My.Resources.Resources.txt_align_center
        Me.AlignCenterToolstripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AlignCenterToolstripButton.Name = "AlignCenterToolstripButton"
        Me.AlignCenterToolstripButton.Size = New System.Drawing.Size(23, 22)
        Me.AlignCenterToolstripButton.Text = "Align Center"
        '
        'AlignRightToolstripButton
        '
        Me.AlignRightToolstripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AlignRightToolstripButton.Image = My.Resources.Resources.txt_align_right
        Me.AlignRightToolstripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AlignRightToolstripButton.Name = "AlignRightToolstripButton"
        Me.AlignRightToolstripButton.Size = New System.Drawing.Size(23, 22)
        Me.AlignRightToolstripButton.Text = "Align Right"
        '
        'AlignFullToolstripButton
        '
        Me.AlignFullToolstripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AlignFullToolstripButton.Image = My.Resources.Resources.text_align_justity
        Me.AlignFullToolstripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AlignFullToolstripButton.Name = "AlignFullToolstripButton"
        Me.AlignFullToolstripButton.Size = New System.Drawing.Size(23, 22)
        Me.AlignFullToolstripButton.Text = "Justify"
        '
        'toolStripSeparator8
        '
        Me.toolStripSeparator8.Name = "toolStripSeparator8"
        Me.toolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'BoldtoolStripButton
        '
        Me.BoldtoolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BoldtoolStripButton.Image = My.Resources.Resources.text_bold
        Me.BoldtoolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BoldtoolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BoldtoolStripButton.Name = "BoldtoolStripButton"
        Me.BoldtoolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.BoldtoolStripButton.Text = "toolStripButton1"
        '
        'ItalictoolStripButton
        '
        Me.ItalictoolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ItalictoolStripButton.Image = My.Resources.Resources.text_italic
        Me.ItalictoolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ItalictoolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ItalictoolStripButton.Name = "ItalictoolStripButton"
        Me.ItalictoolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ItalictoolStripButton.Text = "toolStripButton2"
        '
        'UnderlinetoolStripButton
        '
        Me.UnderlinetoolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnderlinetoolStripButton.Image = My.Resources.Resources.text_underline
        Me.UnderlinetoolStripButton.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.UnderlinetoolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnderlinetoolStripButton.Name = "UnderlinetoolStripButton"
        Me.UnderlinetoolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.UnderlinetoolStripButton.Text = "toolStripButton3"
        '
        'toolStripSeparator9
        '
        Me.toolStripSeparator9.Name = "toolStripSeparator9"
        Me.toolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'HighlightColorToolStripButton
        '
        Me.HighlightColorToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HighlightColorToolStripButton.Image = My.Resources.Resources.color_management
        Me.HighlightColorToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HighlightColorToolStripButton.Name = "HighlightColorToolStripButton"
        Me.HighlightColorToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HighlightColorToolStripButton.Text = "Text Highlight Color"
        '
        'ForeColorToolStripButton
        '
        Me.ForeColorToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ForeColorToolStripButton.Image = My.Resources.Resources.select_by_color
        Me.ForeColorToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ForeColorToolStripButton.Name = "ForeColorToolStripButton"
        Me.ForeColorToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ForeColorToolStripButton.Text = "Text Color"
        '
        'toolStripSeparator11
        '
        Me.toolStripSeparator11.Name = "toolStripSeparator11"
        Me.toolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'toolStripButton1
        '
        Me.toolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolStripButton1.Image = My.Resources.Resources.spellcheck
        Me.toolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolStripButton1.Name = "toolStripButton1"
        Me.toolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.toolStripButton1.Text = "toolStripButton1"
        '
        'toolStripSeparator10
        '
        Me.toolStripSeparator10.Name = "toolStripSeparator10"
        Me.toolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'InsertImageToolstripButton
        '
        Me.InsertImageToolstripButton.Image = My.Resources.Resources.images
        Me.InsertImageToolstripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InsertImageToolstripButton.Name = "InsertImageToolstripButton"
        Me.InsertImageToolstripButton.Size = New System.Drawing.Size(60, 22)
        Me.InsertImageToolstripButton.Text = "Image"
        '
        'RemoveFormattingToolStripButton
        '
        Me.RemoveFormattingToolStripButton.Image = My.Resources.Resources.layer_remove
        Me.RemoveFormattingToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveFormattingToolStripButton.Name = "RemoveFormattingToolStripButton"
        Me.RemoveFormattingToolStripButton.Size = New System.Drawing.Size(54, 22)
        Me.RemoveFormattingToolStripButton.Text = "Clear"
        '
        'tsInsertFields
        '
        Me.tsInsertFields.Image = My.Resources.Resources.ButtonGallanexControlText
        Me.tsInsertFields.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsInsertFields.Name = "tsInsertFields"
        Me.tsInsertFields.Size = New System.Drawing.Size(89, 22)
        Me.tsInsertFields.Text = "Insert Fields"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Image = My.Resources.Resources.ButtonGallanexList
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(112, 22)
        Me.ToolStripButton3.Text = "Show Properties"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = My.Resources.Resources.ButtonGallanexCode
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(93, 22)
        Me.ToolStripButton2.Text = "Toggle Code"
        '
        'menuStrip1
        '
        Me.menuStrip1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.menuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.fileToolStripMenuItem, Me.editToolStripMenuItem, Me.helpToolStripMenuItem})
        Me.menuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.menuStrip1.Name = "menuStrip1"
        Me.menuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.menuStrip1.Size = New System.Drawing.Size(1217, 24)
        Me.menuStrip1.TabIndex = 3
        Me.menuStrip1.Text = "menuStrip1"
        '
        'fileToolStripMenuItem
        '
        Me.fileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.newToolStripMenuItem, Me.openToolStripMenuItem, Me.toolStripSeparator, Me.saveToolStripMenuItem, Me.SaveAsEmailToolStripMenuItem, Me.toolStripSeparator1, Me.printToolStripMenuItem, Me.printPreviewToolStripMenuItem, Me.toolStripSeparator2, Me.exitToolStripMenuItem})
        Me.fileToolStripMenuItem.Name = "fileToolStripMenuItem"
        Me.fileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.fileToolStripMenuItem.Text = "&File"
        '
        'newToolStripMenuItem
        '
        Me.newToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.newToolStripMenuItem.Name = "newToolStripMenuItem"
        Me.newToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.newToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.newToolStripMenuItem.Text = "&New"
        '
        'openToolStripMenuItem
        '
        Me.openToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.openToolStripMenuItem.Name = "openToolStripMenuItem"
        Me.openToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.openToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.openToolStripMenuItem.Text = "&Open"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(143, 6)
        '
        'saveToolStripMenuItem
        '
        Me.saveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.saveToolStripMenuItem.Name = "saveToolStripMenuItem"
        Me.saveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.saveToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.saveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsEmailToolStripMenuItem
        '
        Me.SaveAsEmailToolStripMenuItem.Name = "SaveAsEmailToolStripMenuItem"
        Me.SaveAsEmailToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.SaveAsEmailToolStripMenuItem.Text = "Save as Email"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(143, 6)
        '
        'printToolStripMenuItem
        '
        Me.printToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.printToolStripMenuItem.Name = "printToolStripMenuItem"
        Me.printToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.printToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.printToolStripMenuItem.Text = "&Print"
        '
        'printPreviewToolStripMenuItem
        '
        Me.printPreviewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.printPreviewToolStripMenuItem.Name = "printPreviewToolStripMenuItem"
        Me.printPreviewToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.printPreviewToolStripMenuItem.Text = "Print Pre&view"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(143, 6)
        '
        'exitToolStripMenuItem
        '
        Me.exitToolStripMenuItem.Name = "exitToolStripMenuItem"
        Me.exitToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.exitToolStripMenuItem.Text = "E&xit"
        '
        'editToolStripMenuItem
        '
        Me.editToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.undoToolStripMenuItem, Me.redoToolStripMenuItem, Me.toolStripSeparator3, Me.cutToolStripMenuItem, Me.copyToolStripMenuItem, Me.pasteToolStripMenuItem, Me.toolStripSeparator4, Me.selectAllToolStripMenuItem, Me.ToolStripSeparator12, Me.PropertiesToolStripMenuItem, Me.InsertFieldsToolStripMenuItem, Me.ShowCodeToolStripMenuItem})
        Me.editToolStripMenuItem.Name = "editToolStripMenuItem"
        Me.editToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.editToolStripMenuItem.Text = "&Edit"
        '
        'undoToolStripMenuItem
        '
        Me.undoToolStripMenuItem.Name = "undoToolStripMenuItem"
        Me.undoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.undoToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.undoToolStripMenuItem.Text = "&Undo"
        '
        'redoToolStripMenuItem
        '
        Me.redoToolStripMenuItem.Name = "redoToolStripMenuItem"
        Me.redoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.redoToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.redoToolStripMenuItem.Text = "&Redo"
        '
        'toolStripSeparator3
        '
        Me.toolStripSeparator3.Name = "toolStripSeparator3"
        Me.toolStripSeparator3.Size = New System.Drawing.Size(156, 6)
        '
        'cutToolStripMenuItem
        '
        Me.cutToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cutToolStripMenuItem.Name = "cutToolStripMenuItem"
        Me.cutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.cutToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.cutToolStripMenuItem.Text = "Cu&t"
        '
        'copyToolStripMenuItem
        '
        Me.copyToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.copyToolStripMenuItem.Name = "copyToolStripMenuItem"
        Me.copyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.copyToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.copyToolStripMenuItem.Text = "&Copy"
        '
        'pasteToolStripMenuItem
        '
        Me.pasteToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.pasteToolStripMenuItem.Name = "pasteToolStripMenuItem"
        Me.pasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.pasteToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.pasteToolStripMenuItem.Text = "&Paste"
        '
        'toolStripSeparator4
        '
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        Me.toolStripSeparator4.Size = New System.Drawing.Size(156, 6)
        '
        'selectAllToolStripMenuItem
        '
        Me.selectAllToolStripMenuItem.Name = "selectAllToolStripMenuItem"
        Me.selectAllToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.selectAllToolStripMenuItem.Text = "Select &All"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(156, 6)
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.PropertiesToolStripMenuItem.Text = "Show Properties"
        '
        'InsertFieldsToolStripMenuItem
        '
        Me.InsertFieldsToolStripMenuItem.Name = "InsertFieldsToolStripMenuItem"
        Me.InsertFieldsToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.InsertFieldsToolStripMenuItem.Text = "Show Fields"
        '
        'ShowCodeToolStripMenuItem
        '
        Me.ShowCodeToolStripMenuItem.Name = "ShowCodeToolStripMenuItem"
        Me.ShowCodeToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.ShowCodeToolStripMenuItem.Text = "Show Code"
        '
        'helpToolStripMenuItem
        '
        Me.helpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.aboutToolStripMenuItem})
        Me.helpToolStripMenuItem.Name = "helpToolStripMenuItem"
        Me.helpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.helpToolStripMenuItem.Text = "&Help"
        '
        'aboutToolStripMenuItem
        '
        Me.aboutToolStripMenuItem.Name = "aboutToolStripMenuItem"
        Me.aboutToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.aboutToolStripMenuItem.Text = "&About..."
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.PowderBlue
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 49)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstFields)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.htmlEditControl1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1217, 639)
        Me.SplitContainer1.SplitterDistance = 219
        Me.SplitContainer1.SplitterWidth = 3
        Me.SplitContainer1.TabIndex = 4
        '
        'lstFields
        '
        Me.lstFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstFields.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFields.FormattingEnabled = True
        Me.lstFields.ItemHeight = 16
        Me.lstFields.Location = New System.Drawing.Point(0, 0)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(219, 579)
        Me.lstFields.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.btnInsertField)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 579)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(219, 60)
        Me.Panel1.TabIndex = 261
        '
        'btnInsertField
        '
        Me.btnInsertField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInsertField.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnInsertField.ImageIndex = 7
        Me.btnInsertField.Location = New System.Drawing.Point(6, 12)
        Me.btnInsertField.Name = "btnInsertField"
        Me.btnInsertField.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnInsertField.Size = New System.Drawing.Size(203, 37)
        Me.btnInsertField.TabIndex = 259
        Me.btnInsertField.Text = "Insert Field"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel2.Controls.Add(Me.btnPreview)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 579)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(995, 60)
        Me.Panel2.TabIndex = 262
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreview.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPreview.ImageIndex = 7
        Me.btnPreview.Location = New System.Drawing.Point(663, 16)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnPreview.Size = New System.Drawing.Size(320, 37)
        Me.btnPreview.TabIndex = 260
        Me.btnPreview.Text = "Preview Email"
        '
        'frmHTMLEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1217, 688)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.toolStrip1)
        Me.Controls.Add(Me.menuStrip1)
        Me.Name = "frmHTMLEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Email Editor"
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        Me.menuStrip1.ResumeLayout(False)
        Me.menuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents htmlEditControl1 As Zoople.HTMLEditControl
    Private WithEvents toolStrip1 As System.Windows.Forms.ToolStrip
    Private WithEvents newToolStripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents openToolStripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents saveToolStripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents toolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents cutToolStripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents copyToolStripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents pasteToolStripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents toolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents AlignLeftToolstripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents AlignCenterToolstripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents AlignRightToolstripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents AlignFullToolstripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents toolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents InsertImageToolstripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents toolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents BoldtoolStripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents ItalictoolStripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents UnderlinetoolStripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents toolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ForeColorToolStripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents HighlightColorToolStripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents RemoveFormattingToolStripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents toolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents toolStripButton1 As System.Windows.Forms.ToolStripButton
    Private WithEvents menuStrip1 As System.Windows.Forms.MenuStrip
    Private WithEvents fileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents newToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents openToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Private WithEvents saveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents printToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents printPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents exitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents editToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents undoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents redoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents cutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents copyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents pasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents selectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents helpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents aboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents PropertiesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InsertFieldsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveAsEmailToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents lstFields As ListBox
    Friend WithEvents btnPreview As Button
    Friend WithEvents btnInsertField As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents tsInsertFields As ToolStripButton
    Friend WithEvents ToolStripButton3 As ToolStripButton
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ShowCodeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripButton2 As ToolStripButton
End Class
