<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBaseNote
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBaseNote))
        Dim UICommandCategory1 As Janus.Windows.UI.CommandBars.UICommandCategory = New Janus.Windows.UI.CommandBars.UICommandCategory
        Dim UICommandCategory2 As Janus.Windows.UI.CommandBars.UICommandCategory = New Janus.Windows.UI.CommandBars.UICommandCategory
        Me.tmrHide = New System.Windows.Forms.Timer(Me.components)
        Me.tmrShow = New System.Windows.Forms.Timer(Me.components)
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblClose = New System.Windows.Forms.Label
        Me.ImageListButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlFill = New System.Windows.Forms.Panel
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.uiBtnCancel = New System.Windows.Forms.Button
        Me.lblResizeMe = New System.Windows.Forms.Label
        Me.smallImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.lblFooter = New System.Windows.Forms.Label
        Me.pnlMenubar = New System.Windows.Forms.Panel
        Me.lblSlide = New System.Windows.Forms.Label
        Me.Note_NoDrag = New Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex
        Me.tmrStarter = New System.Windows.Forms.Timer(Me.components)
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnuNote_Save = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Save")
        Me.mnuNote_Cancel = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Cancel")
        Me.mnuNote_Color = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Color")
        Me.mnuNote_Delete = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Delete")
        Me.mnuNote_Close = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Close")
        Me.mnuNote_New = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_New")
        Me.mnuNote_HideAll = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_HideAll")
        Me.mnuNote_ShowAll = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_ShowAll")
        Me.mnuNote_DockAll = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_DockAll")
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuNote_HideAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_HideAll")
        Me.mnuNote_ShowAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_ShowAll")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuNote_Dock1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_DockAll")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuNote_Close1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Close")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.ResizeMeButton_Bottom = New System.Windows.Forms.Panel
        Me.ResizeMeButton_Left = New System.Windows.Forms.Panel
        Me.ResizeMeButton_Right = New System.Windows.Forms.Panel
        Me.grpBackground = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.ResizeMeButton_Top = New System.Windows.Forms.Panel
        Me.pnlBottom.SuspendLayout()
        Me.pnlMenubar.SuspendLayout()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrHide
        '
        Me.tmrHide.Interval = 50
        '
        'tmrShow
        '
        Me.tmrShow.Enabled = True
        Me.tmrShow.Interval = 50
        '
        'lblClose
        '
        Me.lblClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblClose.BackColor = System.Drawing.Color.Transparent
        Me.lblClose.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClose.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblClose.ImageKey = "SmartNote_Slide.bmp"
        Me.lblClose.Location = New System.Drawing.Point(226, 5)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.Size = New System.Drawing.Size(20, 16)
        Me.lblClose.TabIndex = 0
        Me.lblClose.Text = "X"
        '
        'ImageListButtons
        '
        Me.ImageListButtons.ImageStream = CType(resources.GetObject("ImageListButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListButtons.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImageListButtons.Images.SetKeyName(0, "Navigation_Up.bmp")
        Me.ImageListButtons.Images.SetKeyName(1, "Navigation_Down.bmp")
        Me.ImageListButtons.Images.SetKeyName(2, "SmartNote_Close.bmp")
        Me.ImageListButtons.Images.SetKeyName(3, "SmartNote_Rollup.bmp")
        Me.ImageListButtons.Images.SetKeyName(4, "SmartNote_Slide.bmp")
        Me.ImageListButtons.Images.SetKeyName(5, "SmartNote_DropDownMenu.bmp")
        '
        'pnlFill
        '
        Me.pnlFill.BackColor = System.Drawing.Color.Transparent
        Me.pnlFill.Location = New System.Drawing.Point(9, 32)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Padding = New System.Windows.Forms.Padding(6, 34, 6, 6)
        Me.pnlFill.Size = New System.Drawing.Size(259, 29)
        Me.pnlFill.TabIndex = 16
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.Transparent
        Me.pnlBottom.Controls.Add(Me.uiBtnCancel)
        Me.pnlBottom.Controls.Add(Me.lblResizeMe)
        Me.pnlBottom.Controls.Add(Me.uiBtnOK)
        Me.pnlBottom.Controls.Add(Me.lblFooter)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 176)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(254, 20)
        Me.pnlBottom.TabIndex = 15
        '
        'uiBtnCancel
        '
        Me.uiBtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Location = New System.Drawing.Point(196, 0)
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.uiBtnCancel.Size = New System.Drawing.Size(46, 20)
        Me.uiBtnCancel.TabIndex = 16
        Me.uiBtnCancel.Text = "Clear"
        Me.uiBtnCancel.UseVisualStyleBackColor = True
        Me.uiBtnCancel.Visible = False
        '
        'lblResizeMe
        '
        Me.lblResizeMe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblResizeMe.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.lblResizeMe.ImageKey = "SmartNote_Resize7.bmp"
        Me.lblResizeMe.ImageList = Me.smallImageList
        Me.lblResizeMe.Location = New System.Drawing.Point(235, 1)
        Me.lblResizeMe.Name = "lblResizeMe"
        Me.lblResizeMe.Size = New System.Drawing.Size(16, 16)
        Me.lblResizeMe.TabIndex = 13
        '
        'smallImageList
        '
        Me.smallImageList.ImageStream = CType(resources.GetObject("smallImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.smallImageList.TransparentColor = System.Drawing.Color.Magenta
        Me.smallImageList.Images.SetKeyName(0, "ACT_Print.bmp")
        Me.smallImageList.Images.SetKeyName(1, "Delete.bmp")
        Me.smallImageList.Images.SetKeyName(2, "Save.bmp")
        Me.smallImageList.Images.SetKeyName(3, "new.bmp")
        Me.smallImageList.Images.SetKeyName(4, "Cancel.bmp")
        Me.smallImageList.Images.SetKeyName(5, "ColorRules.ico")
        Me.smallImageList.Images.SetKeyName(6, "Insert_Date.bmp")
        Me.smallImageList.Images.SetKeyName(7, "SmartNote_Close.bmp")
        Me.smallImageList.Images.SetKeyName(8, "SmartNote_Rollup.bmp")
        Me.smallImageList.Images.SetKeyName(9, "SmartNote_Slide.bmp")
        Me.smallImageList.Images.SetKeyName(10, "SmartNotes.bmp")
        Me.smallImageList.Images.SetKeyName(11, "SmartNote_Resize7.bmp")
        Me.smallImageList.Images.SetKeyName(12, "Close.bmp")
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Location = New System.Drawing.Point(66, 0)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(129, 20)
        Me.uiBtnOK.TabIndex = 15
        Me.uiBtnOK.Text = "Save size and position"
        Me.uiBtnOK.UseVisualStyleBackColor = True
        Me.uiBtnOK.Visible = False
        '
        'lblFooter
        '
        Me.lblFooter.BackColor = System.Drawing.Color.Transparent
        Me.lblFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFooter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblFooter.Location = New System.Drawing.Point(0, 5)
        Me.lblFooter.Name = "lblFooter"
        Me.lblFooter.Size = New System.Drawing.Size(254, 15)
        Me.lblFooter.TabIndex = 1
        Me.lblFooter.Text = "Rule:"
        Me.lblFooter.UseCompatibleTextRendering = True
        '
        'pnlMenubar
        '
        Me.pnlMenubar.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.pnlMenubar.Controls.Add(Me.lblClose)
        Me.pnlMenubar.Controls.Add(Me.lblSlide)
        Me.pnlMenubar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMenubar.Location = New System.Drawing.Point(3, 3)
        Me.pnlMenubar.Name = "pnlMenubar"
        Me.pnlMenubar.Size = New System.Drawing.Size(248, 25)
        Me.pnlMenubar.TabIndex = 201
        '
        'lblSlide
        '
        Me.lblSlide.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSlide.BackColor = System.Drawing.Color.Transparent
        Me.lblSlide.Font = New System.Drawing.Font("Wingdings", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblSlide.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblSlide.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSlide.ImageKey = "(none)"
        Me.lblSlide.Location = New System.Drawing.Point(207, 5)
        Me.lblSlide.Name = "lblSlide"
        Me.lblSlide.Size = New System.Drawing.Size(20, 17)
        Me.lblSlide.TabIndex = 19
        Me.lblSlide.Text = "z"
        Me.lblSlide.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Note_NoDrag
        '
        Me.Note_NoDrag.AcceptsTab = True
        Me.Note_NoDrag.ACTBindable = True
        Me.Note_NoDrag.ACTField = ""
        Me.Note_NoDrag.ACTFieldDescriptor = Nothing
        Me.Note_NoDrag.ACTFieldType = CType(5, Act.Framework.Database.FieldDataType)
        Me.Note_NoDrag.ACTisRemovable = "True"
        Me.Note_NoDrag.ACTSecurity = ""
        Me.Note_NoDrag.BackGroundTransparent = True
        Me.Note_NoDrag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Note_NoDrag.EntityBindingSource = Nothing
        Me.Note_NoDrag.EntityBitMap = Nothing
        Me.Note_NoDrag.EntityDescriptor = Nothing
        Me.Note_NoDrag.EntityIcon = Nothing
        Me.Note_NoDrag.EntityList = Nothing
        Me.Note_NoDrag.EntityManager = Nothing
        Me.Note_NoDrag.EntityName = ""
        Me.Note_NoDrag.FieldDescriptor = Nothing
        Me.Note_NoDrag.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Note_NoDrag.HostFramework = Nothing
        Me.Note_NoDrag.InsertDocumentPath = ""
        Me.Note_NoDrag.isEnabled = True
        Me.Note_NoDrag.IsReadOnly = True
        Me.Note_NoDrag.isVisible = True
        Me.Note_NoDrag.Location = New System.Drawing.Point(3, 28)
        Me.Note_NoDrag.Name = "Note_NoDrag"
        Me.Note_NoDrag.SelectedFont = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Note_NoDrag.SelectFieldBracketLeft = "<"
        Me.Note_NoDrag.SelectFieldBracketRight = ">"
        Me.Note_NoDrag.SelectFields = False
        Me.Note_NoDrag.ShowToolbar = False
        Me.Note_NoDrag.Size = New System.Drawing.Size(248, 145)
        Me.Note_NoDrag.TabIndex = 168
        Me.Note_NoDrag.TextASC = ""
        Me.Note_NoDrag.TextRTF = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Tahoma;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Note_NoDrag.Tooltip = ""
        '
        'tmrStarter
        '
        Me.tmrStarter.Enabled = True
        Me.tmrStarter.Interval = 50
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        UICommandCategory1.CategoryName = "Edit"
        UICommandCategory2.CategoryName = "Format"
        Me.UiCommandManager1.Categories.AddRange(New Janus.Windows.UI.CommandBars.UICommandCategory() {UICommandCategory1, UICommandCategory2})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNote_Save, Me.mnuNote_Cancel, Me.mnuNote_Color, Me.mnuNote_Delete, Me.mnuNote_Close, Me.mnuNote_New, Me.mnuNote_HideAll, Me.mnuNote_ShowAll, Me.mnuNote_DockAll})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        Me.UiCommandManager1.DaysForInfrequency = 5
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("54127ad9-d730-472c-a4ae-c2a19817b96f")
        Me.UiCommandManager1.ImageList = Me.smallImageList
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = CType(6, Janus.Windows.UI.VisualStyle)
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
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
        'mnuNote_Color
        '
        Me.mnuNote_Color.CommandType = CType(7, Janus.Windows.UI.CommandBars.CommandType)
        Me.mnuNote_Color.ControlValue = System.Drawing.Color.Black
        Me.mnuNote_Color.IsEditableControl = Janus.Windows.UI.InheritableBoolean.[True]
        Me.mnuNote_Color.Key = "mnuNote_Color"
        Me.mnuNote_Color.Name = "mnuNote_Color"
        Me.mnuNote_Color.Text = "Background Color..."
        '
        'mnuNote_Delete
        '
        Me.mnuNote_Delete.ImageKey = "Delete.bmp"
        Me.mnuNote_Delete.Key = "mnuNote_Delete"
        Me.mnuNote_Delete.Name = "mnuNote_Delete"
        Me.mnuNote_Delete.Text = "Delete"
        '
        'mnuNote_Close
        '
        Me.mnuNote_Close.ImageKey = "Close.bmp"
        Me.mnuNote_Close.Key = "mnuNote_Close"
        Me.mnuNote_Close.Name = "mnuNote_Close"
        Me.mnuNote_Close.Text = "Close"
        '
        'mnuNote_New
        '
        Me.mnuNote_New.ImageKey = "SmartNotes.bmp"
        Me.mnuNote_New.Key = "mnuNote_New"
        Me.mnuNote_New.Name = "mnuNote_New"
        Me.mnuNote_New.Text = "New Note..."
        '
        'mnuNote_HideAll
        '
        Me.mnuNote_HideAll.Key = "mnuNote_HideAll"
        Me.mnuNote_HideAll.Name = "mnuNote_HideAll"
        Me.mnuNote_HideAll.Shortcut = System.Windows.Forms.Shortcut.AltUpArrow
        Me.mnuNote_HideAll.Text = "Hide All"
        '
        'mnuNote_ShowAll
        '
        Me.mnuNote_ShowAll.Key = "mnuNote_ShowAll"
        Me.mnuNote_ShowAll.Name = "mnuNote_ShowAll"
        Me.mnuNote_ShowAll.Shortcut = System.Windows.Forms.Shortcut.AltLeftArrow
        Me.mnuNote_ShowAll.Text = "Show All"
        '
        'mnuNote_DockAll
        '
        Me.mnuNote_DockAll.Key = "mnuNote_DockAll"
        Me.mnuNote_DockAll.Name = "mnuNote_DockAll"
        Me.mnuNote_DockAll.Shortcut = System.Windows.Forms.Shortcut.AltRightArrow
        Me.mnuNote_DockAll.Text = "Dock All"
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNote_HideAll1, Me.mnuNote_ShowAll1, Me.Separator3, Me.mnuNote_Dock1, Me.Separator4, Me.mnuNote_Close1})
        Me.UiContextMenu1.Key = "Save"
        '
        'mnuNote_HideAll1
        '
        Me.mnuNote_HideAll1.Key = "mnuNote_HideAll"
        Me.mnuNote_HideAll1.Name = "mnuNote_HideAll1"
        '
        'mnuNote_ShowAll1
        '
        Me.mnuNote_ShowAll1.Key = "mnuNote_ShowAll"
        Me.mnuNote_ShowAll1.Name = "mnuNote_ShowAll1"
        '
        'Separator3
        '
        Me.Separator3.CommandType = CType(10, Janus.Windows.UI.CommandBars.CommandType)
        Me.Separator3.Key = "Separator"
        Me.Separator3.Name = "Separator3"
        '
        'mnuNote_Dock1
        '
        Me.mnuNote_Dock1.Key = "mnuNote_DockAll"
        Me.mnuNote_Dock1.Name = "mnuNote_Dock1"
        '
        'Separator4
        '
        Me.Separator4.CommandType = CType(10, Janus.Windows.UI.CommandBars.CommandType)
        Me.Separator4.Key = "Separator"
        Me.Separator4.Name = "Separator4"
        '
        'mnuNote_Close1
        '
        Me.mnuNote_Close1.Key = "mnuNote_Close"
        Me.mnuNote_Close1.Name = "mnuNote_Close1"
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
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(254, 0)
        Me.TopRebar1.UseThemes = Janus.Windows.UI.InheritableBoolean.[False]
        Me.TopRebar1.VisualStyle = CType(6, Janus.Windows.UI.VisualStyle)
        '
        'ResizeMeButton_Bottom
        '
        Me.ResizeMeButton_Bottom.BackColor = System.Drawing.Color.Transparent
        Me.ResizeMeButton_Bottom.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.ResizeMeButton_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ResizeMeButton_Bottom.Location = New System.Drawing.Point(0, 173)
        Me.ResizeMeButton_Bottom.Name = "ResizeMeButton_Bottom"
        Me.ResizeMeButton_Bottom.Size = New System.Drawing.Size(254, 3)
        Me.ResizeMeButton_Bottom.TabIndex = 17
        '
        'ResizeMeButton_Left
        '
        Me.ResizeMeButton_Left.BackColor = System.Drawing.Color.Transparent
        Me.ResizeMeButton_Left.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.ResizeMeButton_Left.Dock = System.Windows.Forms.DockStyle.Left
        Me.ResizeMeButton_Left.Location = New System.Drawing.Point(0, 0)
        Me.ResizeMeButton_Left.Name = "ResizeMeButton_Left"
        Me.ResizeMeButton_Left.Size = New System.Drawing.Size(3, 173)
        Me.ResizeMeButton_Left.TabIndex = 19
        '
        'ResizeMeButton_Right
        '
        Me.ResizeMeButton_Right.BackColor = System.Drawing.Color.Transparent
        Me.ResizeMeButton_Right.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.ResizeMeButton_Right.Dock = System.Windows.Forms.DockStyle.Right
        Me.ResizeMeButton_Right.Location = New System.Drawing.Point(251, 0)
        Me.ResizeMeButton_Right.Name = "ResizeMeButton_Right"
        Me.ResizeMeButton_Right.Size = New System.Drawing.Size(3, 173)
        Me.ResizeMeButton_Right.TabIndex = 18
        '
        'grpBackground
        '
        Me.grpBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.grpBackground.Controls.Add(Me.Note_NoDrag)
        Me.grpBackground.Controls.Add(Me.pnlMenubar)
        Me.grpBackground.Controls.Add(Me.ResizeMeButton_Top)
        Me.grpBackground.Controls.Add(Me.ResizeMeButton_Left)
        Me.grpBackground.Controls.Add(Me.ResizeMeButton_Right)
        Me.grpBackground.Controls.Add(Me.ResizeMeButton_Bottom)
        Me.grpBackground.Controls.Add(Me.pnlBottom)
        Me.grpBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBackground.Location = New System.Drawing.Point(0, 0)
        Me.grpBackground.Name = "grpBackground"
        Me.grpBackground.Size = New System.Drawing.Size(254, 196)
        '
        '
        '
        Me.grpBackground.Style.BackColorGradientAngle = 90
        Me.grpBackground.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.grpBackground.Style.BorderBottomWidth = 1
        Me.grpBackground.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.grpBackground.Style.BorderLeftWidth = 1
        Me.grpBackground.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.grpBackground.Style.BorderRightWidth = 1
        Me.grpBackground.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.grpBackground.Style.BorderTopWidth = 1
        Me.grpBackground.Style.CornerDiameter = 4
        Me.grpBackground.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.grpBackground.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.grpBackground.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.grpBackground.TabIndex = 16
        '
        'ResizeMeButton_Top
        '
        Me.ResizeMeButton_Top.BackColor = System.Drawing.Color.Transparent
        Me.ResizeMeButton_Top.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.ResizeMeButton_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.ResizeMeButton_Top.Location = New System.Drawing.Point(3, 0)
        Me.ResizeMeButton_Top.Name = "ResizeMeButton_Top"
        Me.ResizeMeButton_Top.Size = New System.Drawing.Size(248, 3)
        Me.ResizeMeButton_Top.TabIndex = 18
        '
        'frmBaseNote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(254, 196)
        Me.Controls.Add(Me.grpBackground)
        Me.Controls.Add(Me.TopRebar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmBaseNote"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmBaseNote"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlMenubar.ResumeLayout(False)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents tmrHide As System.Windows.Forms.Timer
    Private WithEvents tmrShow As System.Windows.Forms.Timer
    Private WithEvents toolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents lblClose As System.Windows.Forms.Label
    Friend WithEvents lblFooter As System.Windows.Forms.Label
    Friend WithEvents lblResizeMe As System.Windows.Forms.Label
    Friend WithEvents ImageListButtons As System.Windows.Forms.ImageList
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Private WithEvents tmrStarter As System.Windows.Forms.Timer
    Private WithEvents lblSlide As System.Windows.Forms.Label
    Friend WithEvents Note_NoDrag As Common.Classes.CustomControls.RichTextBoxGallanex
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuNote_Save As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Cancel As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Color As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Delete As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Close As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_New As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_HideAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_ShowAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_DockAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuNote_HideAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_ShowAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Dock1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents smallImageList As System.Windows.Forms.ImageList
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents pnlMenubar As System.Windows.Forms.Panel
    Friend WithEvents pnlFill As System.Windows.Forms.Panel
    Friend WithEvents ResizeMeButton_Left As System.Windows.Forms.Panel
    Friend WithEvents ResizeMeButton_Right As System.Windows.Forms.Panel
    Friend WithEvents ResizeMeButton_Bottom As System.Windows.Forms.Panel
    Friend WithEvents grpBackground As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents ResizeMeButton_Top As System.Windows.Forms.Panel
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Close1 As Janus.Windows.UI.CommandBars.UICommand

End Class
