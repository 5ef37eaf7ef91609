<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrTabControlOpportunity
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrTabControlOpportunity))
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.pnlStartup = New System.Windows.Forms.Panel
        Me.lblEntityName = New System.Windows.Forms.Label
        Me.pnlToolbar = New System.Windows.Forms.Panel
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStartup.SuspendLayout()
        Me.SuspendLayout()
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(1090, 0)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 451)
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.Id = New System.Guid("9f4dfe19-9a69-480e-b514-32471261ac1e")
        Me.UiCommandManager1.ImageList = Me.imgMenu
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.UiCommandManager1.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 451)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(1090, 0)
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "Help.bmp")
        Me.imgMenu.Images.SetKeyName(1, "About.bmp")
        Me.imgMenu.Images.SetKeyName(2, "Delete.jpg")
        Me.imgMenu.Images.SetKeyName(3, "General.bmp")
        Me.imgMenu.Images.SetKeyName(4, "Columns.bmp")
        Me.imgMenu.Images.SetKeyName(5, "ColorPaintBrush.bmp")
        Me.imgMenu.Images.SetKeyName(6, "Sort.bmp")
        Me.imgMenu.Images.SetKeyName(7, "Sort_Ascending.bmp")
        Me.imgMenu.Images.SetKeyName(8, "Sort_Descending.bmp")
        Me.imgMenu.Images.SetKeyName(9, "Collapse.bmp")
        Me.imgMenu.Images.SetKeyName(10, "Expand.bmp")
        Me.imgMenu.Images.SetKeyName(11, "Groupby.bmp")
        Me.imgMenu.Images.SetKeyName(12, "Refresh.bmp")
        Me.imgMenu.Images.SetKeyName(13, "Print.bmp")
        Me.imgMenu.Images.SetKeyName(14, "Call.bmp")
        Me.imgMenu.Images.SetKeyName(15, "Meeting.bmp")
        Me.imgMenu.Images.SetKeyName(16, "ToDo.bmp")
        Me.imgMenu.Images.SetKeyName(17, "ReAssign.bmp")
        Me.imgMenu.Images.SetKeyName(18, "Reschedule.bmp")
        Me.imgMenu.Images.SetKeyName(19, "Lookup.bmp")
        Me.imgMenu.Images.SetKeyName(20, "LookupReversed.bmp")
        Me.imgMenu.Images.SetKeyName(21, "Export.bmp")
        Me.imgMenu.Images.SetKeyName(22, "Export_Excel.bmp")
        Me.imgMenu.Images.SetKeyName(23, "Filter.bmp")
        Me.imgMenu.Images.SetKeyName(24, "CardStyle.bmp")
        Me.imgMenu.Images.SetKeyName(25, "BestFitAll.bmp")
        Me.imgMenu.Images.SetKeyName(26, "BestFitNoScroll.bmp")
        Me.imgMenu.Images.SetKeyName(27, "Pinned.bmp")
        Me.imgMenu.Images.SetKeyName(28, "QuerySave.bmp")
        Me.imgMenu.Images.SetKeyName(29, "PDF.bmp")
        Me.imgMenu.Images.SetKeyName(30, "Delete.bmp")
        Me.imgMenu.Images.SetKeyName(31, "new.bmp")
        Me.imgMenu.Images.SetKeyName(32, "Edit.bmp")
        Me.imgMenu.Images.SetKeyName(33, "Clear.bmp")
        Me.imgMenu.Images.SetKeyName(34, "Document.bmp")
        Me.imgMenu.Images.SetKeyName(35, "Query.bmp")
        Me.imgMenu.Images.SetKeyName(36, "Layouts.bmp")
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 0)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 451)
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(1090, 0)
        '
        'pnlStartup
        '
        Me.pnlStartup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStartup.BackColor = System.Drawing.SystemColors.Info
        Me.pnlStartup.Controls.Add(Me.lblEntityName)
        Me.pnlStartup.Location = New System.Drawing.Point(-22, 33)
        Me.pnlStartup.Name = "pnlStartup"
        Me.pnlStartup.Size = New System.Drawing.Size(1135, 46)
        Me.pnlStartup.TabIndex = 13
        '
        'lblEntityName
        '
        Me.lblEntityName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEntityName.BackColor = System.Drawing.Color.Transparent
        Me.lblEntityName.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntityName.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEntityName.Location = New System.Drawing.Point(763, 11)
        Me.lblEntityName.Name = "lblEntityName"
        Me.lblEntityName.Size = New System.Drawing.Size(341, 25)
        Me.lblEntityName.TabIndex = 14
        Me.lblEntityName.Text = "Opportunities"
        Me.lblEntityName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlToolbar
        '
        Me.pnlToolbar.BackgroundImage = CType(resources.GetObject("pnlToolbar.BackgroundImage"), System.Drawing.Image)
        Me.pnlToolbar.Enabled = False
        Me.pnlToolbar.Location = New System.Drawing.Point(-22, 3)
        Me.pnlToolbar.Name = "pnlToolbar"
        Me.pnlToolbar.Size = New System.Drawing.Size(1110, 30)
        Me.pnlToolbar.TabIndex = 14
        '
        'usrTabControlOpportunity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TopRebar1)
        Me.Controls.Add(Me.pnlStartup)
        Me.Controls.Add(Me.RightRebar1)
        Me.Controls.Add(Me.LeftRebar1)
        Me.Controls.Add(Me.pnlToolbar)
        Me.Controls.Add(Me.BottomRebar1)
        Me.Name = "usrTabControlOpportunity"
        Me.Size = New System.Drawing.Size(1090, 451)
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStartup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents pnlStartup As System.Windows.Forms.Panel
    Friend WithEvents lblEntityName As System.Windows.Forms.Label
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents pnlToolbar As System.Windows.Forms.Panel
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList

End Class
