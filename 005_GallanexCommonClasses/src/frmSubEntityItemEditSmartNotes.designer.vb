Partial Class frmSubEntityItemEditSmartNotes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UiCommandCategory1 As Janus.Windows.UI.CommandBars.UICommandCategory = New Janus.Windows.UI.CommandBars.UICommandCategory
        Dim UiCommandCategory2 As Janus.Windows.UI.CommandBars.UICommandCategory = New Janus.Windows.UI.CommandBars.UICommandCategory
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubEntityItemEditSmartNotes))
        Me.errorProvider1 = New System.Windows.Forms.ErrorProvider
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
        Me.ImageListButtons = New System.Windows.Forms.ImageList
        Me.toolTip1 = New System.Windows.Forms.ToolTip
        Me.tmrStarter = New System.Windows.Forms.Timer
        Me.tmrHide = New System.Windows.Forms.Timer
        Me.tmrShow = New System.Windows.Forms.Timer
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager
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
        Me.mnuNote_Save2 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Save")
        Me.mnuNote_Delete1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Delete")
        Me.Separator1 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuNote_Color1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Color")
        Me.Separator2 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuNote_HideAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_HideAll")
        Me.mnuNote_ShowAll1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_ShowAll")
        Me.Separator3 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuNote_Dock1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_DockAll")
        Me.Separator4 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.mnuNote_Close1 = New Janus.Windows.UI.CommandBars.UICommand("mnuNote_Close")
        Me.smallImageList = New System.Windows.Forms.ImageList
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.Separator14 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.Separator15 = New Janus.Windows.UI.CommandBars.UICommand("Separator")
        Me.lblClose = New System.Windows.Forms.Label
        CType(Me.errorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'errorProvider1
        '
        Me.errorProvider1.ContainerControl = Me
        '
        'PrintForm1
        '
        Me.PrintForm1.DocumentName = "document"
        Me.PrintForm1.Form = Me
        Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
        Me.PrintForm1.PrinterSettings = CType(resources.GetObject("PrintForm1.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm1.PrintFileName = Nothing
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
        Me.ImageListButtons.Images.SetKeyName(5, "SmartNote_ResizeMe.bmp")
        '
        'tmrStarter
        '
        Me.tmrStarter.Enabled = True
        Me.tmrStarter.Interval = 50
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
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        UiCommandCategory1.CategoryName = "Edit"
        UiCommandCategory2.CategoryName = "Format"
        Me.UiCommandManager1.Categories.AddRange(New Janus.Windows.UI.CommandBars.UICommandCategory() {UiCommandCategory1, UiCommandCategory2})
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
        Me.mnuNote_Color.ControlValue = Global.System.Drawing.Color.Black
        Me.mnuNote_Color.IsEditableControl = CType(2, Janus.Windows.UI.InheritableBoolean)
        Me.mnuNote_Color.Key = "mnuNote_Color"
        Me.mnuNote_Color.Name = "mnuNote_Color"
        Me.mnuNote_Color.Text = "Background Color..."
        '
        'mnuNote_Delete
        '
        Me.mnuNote_Delete.ImageIndex = 1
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
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNote_Save2, Me.mnuNote_Delete1, Me.Separator1, Me.mnuNote_Color1, Me.Separator2, Me.mnuNote_HideAll1, Me.mnuNote_ShowAll1, Me.Separator3, Me.mnuNote_Dock1, Me.Separator4, Me.mnuNote_Close1})
        Me.UiContextMenu1.Key = "Save"
        '
        'mnuNote_Save2
        '
        Me.mnuNote_Save2.Key = "mnuNote_Save"
        Me.mnuNote_Save2.Name = "mnuNote_Save2"
        '
        'mnuNote_Delete1
        '
        Me.mnuNote_Delete1.Key = "mnuNote_Delete"
        Me.mnuNote_Delete1.Name = "mnuNote_Delete1"
        '
        'Separator1
        '
        Me.Separator1.CommandType = CType(10, Janus.Windows.UI.CommandBars.CommandType)
        Me.Separator1.Key = "Separator"
        Me.Separator1.Name = "Separator1"
        '
        'mnuNote_Color1
        '
        Me.mnuNote_Color1.ControlValue = Global.System.Drawing.Color.Black
        Me.mnuNote_Color1.Key = "mnuNote_Color"
        Me.mnuNote_Color1.Name = "mnuNote_Color1"
        '
        'Separator2
        '
        Me.Separator2.CommandType = CType(10, Janus.Windows.UI.CommandBars.CommandType)
        Me.Separator2.Key = "Separator"
        Me.Separator2.Name = "Separator2"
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
        Me.smallImageList.Images.SetKeyName(11, "SmartNote_Resize.bmp")
        Me.smallImageList.Images.SetKeyName(12, "SmartNote_Resize7.bmp")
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
        Me.TopRebar1.Size = New System.Drawing.Size(200, 0)
        Me.TopRebar1.UseThemes = CType(1, Janus.Windows.UI.InheritableBoolean)
        Me.TopRebar1.VisualStyle = CType(6, Janus.Windows.UI.VisualStyle)
        '
        'Separator14
        '
        Me.Separator14.CommandType = CType(10, Janus.Windows.UI.CommandBars.CommandType)
        Me.Separator14.Key = "Separator"
        Me.Separator14.Name = "Separator14"
        '
        'Separator15
        '
        Me.Separator15.CommandType = CType(10, Janus.Windows.UI.CommandBars.CommandType)
        Me.Separator15.Key = "Separator"
        Me.Separator15.Name = "Separator15"
        '
        'lblClose
        '
        Me.lblClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblClose.AutoSize = True
        Me.lblClose.BackColor = System.Drawing.Color.Transparent
        Me.lblClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClose.ForeColor = System.Drawing.Color.DimGray
        Me.lblClose.Location = New System.Drawing.Point(175, 5)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.Size = New System.Drawing.Size(22, 16)
        Me.lblClose.TabIndex = 1
        Me.lblClose.Text = " X "
        '
        'frmSubEntityItemEditSmartNotes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(200, 175)
        Me.Controls.Add(Me.lblClose)
        Me.Controls.Add(Me.TopRebar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(200, 175)
        Me.Name = "frmSubEntityItemEditSmartNotes"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSubEntityItemEditSmartNotes"
        CType(Me.errorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents errorProvider1 As ErrorProvider
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents ImageListButtons As System.Windows.Forms.ImageList
    Private WithEvents toolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents tmrStarter As System.Windows.Forms.Timer
    Private WithEvents tmrHide As System.Windows.Forms.Timer
    Private WithEvents tmrShow As System.Windows.Forms.Timer
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents smallImageList As System.Windows.Forms.ImageList
    Friend WithEvents mnuNote_Color As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Delete As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Close As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_New As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator14 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Save As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Cancel As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnuNote_Save2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Delete1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Color1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator15 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_HideAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_ShowAll As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_DockAll As Janus.Windows.UI.CommandBars.UICommand
End Class
