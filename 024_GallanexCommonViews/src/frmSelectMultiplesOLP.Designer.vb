<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectMultiplesOLP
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
        Me.components = New System.ComponentModel.Container
        Dim GridEX_DateRange_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectMultiplesOLP))
        Dim GridEX_Status_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEX_ProductList_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim GridEX_AvailUsers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.GridEX_DateRange = New Janus.Windows.GridEX.GridEX
        Me.GridEX_Status = New Janus.Windows.GridEX.GridEX
        Me.GridEX_ProductList = New Janus.Windows.GridEX.GridEX
        Me.GridEX_AvailUsers = New Janus.Windows.GridEX.GridEX
        Me.uiBtnClose = New Janus.Windows.EditControls.UIButton
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.mnuSelectALL = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectALL")
        Me.mnuSelectNone = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.ContextMenuPopup = New Janus.Windows.UI.CommandBars.UIContextMenu
        Me.mnuSelectALL1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectALL")
        Me.mnuSelectNone1 = New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar
        Me.ImageListCheckStates = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.uiPanelProcessContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        CType(Me.GridEX_DateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX_Status, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX_ProductList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEX_AvailUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuPopup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridEX_DateRange
        '
        Me.GridEX_DateRange.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_DateRange.ColumnAutoResize = True
        Me.GridEX_DateRange.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        GridEX_DateRange_DesignTimeLayout.LayoutString = resources.GetString("GridEX_DateRange_DesignTimeLayout.LayoutString")
        Me.GridEX_DateRange.DesignTimeLayout = GridEX_DateRange_DesignTimeLayout
        Me.GridEX_DateRange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_DateRange.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_DateRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX_DateRange.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_DateRange.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_DateRange.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_DateRange.GroupByBoxVisible = False
        Me.GridEX_DateRange.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEX_DateRange.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridEX_DateRange.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_DateRange.Name = "GridEX_DateRange"
        Me.GridEX_DateRange.Size = New System.Drawing.Size(200, 334)
        Me.GridEX_DateRange.TabIndex = 6
        Me.GridEX_DateRange.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'GridEX_Status
        '
        Me.GridEX_Status.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Status.ColumnAutoResize = True
        Me.GridEX_Status.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        GridEX_Status_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Status_DesignTimeLayout.LayoutString")
        Me.GridEX_Status.DesignTimeLayout = GridEX_Status_DesignTimeLayout
        Me.GridEX_Status.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Status.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX_Status.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Status.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_Status.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Status.GroupByBoxVisible = False
        Me.GridEX_Status.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridEX_Status.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Status.Name = "GridEX_Status"
        Me.GridEX_Status.Size = New System.Drawing.Size(200, 334)
        Me.GridEX_Status.TabIndex = 7
        Me.GridEX_Status.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'GridEX_ProductList
        '
        Me.GridEX_ProductList.BackColor = System.Drawing.Color.White
        Me.GridEX_ProductList.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_ProductList.ColumnAutoResize = True
        Me.GridEX_ProductList.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        GridEX_ProductList_DesignTimeLayout.LayoutString = resources.GetString("GridEX_ProductList_DesignTimeLayout.LayoutString")
        Me.GridEX_ProductList.DesignTimeLayout = GridEX_ProductList_DesignTimeLayout
        Me.GridEX_ProductList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_ProductList.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_ProductList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX_ProductList.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_ProductList.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_ProductList.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_ProductList.GroupByBoxVisible = False
        Me.GridEX_ProductList.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.EveryCharacter
        Me.GridEX_ProductList.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_ProductList.Name = "GridEX_ProductList"
        Me.GridEX_ProductList.Size = New System.Drawing.Size(200, 334)
        Me.GridEX_ProductList.TabIndex = 8
        Me.GridEX_ProductList.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'GridEX_AvailUsers
        '
        Me.GridEX_AvailUsers.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_AvailUsers.ColumnAutoResize = True
        Me.GridEX_AvailUsers.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
        GridEX_AvailUsers_DesignTimeLayout.LayoutString = resources.GetString("GridEX_AvailUsers_DesignTimeLayout.LayoutString")
        Me.GridEX_AvailUsers.DesignTimeLayout = GridEX_AvailUsers_DesignTimeLayout
        Me.GridEX_AvailUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_AvailUsers.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_AvailUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX_AvailUsers.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_AvailUsers.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_AvailUsers.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_AvailUsers.GroupByBoxVisible = False
        Me.GridEX_AvailUsers.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.EveryCharacter
        Me.GridEX_AvailUsers.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_AvailUsers.Name = "GridEX_AvailUsers"
        Me.GridEX_AvailUsers.Size = New System.Drawing.Size(200, 334)
        Me.GridEX_AvailUsers.TabIndex = 10
        Me.GridEX_AvailUsers.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'uiBtnClose
        '
        Me.uiBtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnClose.Location = New System.Drawing.Point(427, 19)
        Me.uiBtnClose.Name = "uiBtnClose"
        Me.uiBtnClose.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnClose.TabIndex = 12
        Me.uiBtnClose.Text = "&Refresh Now"
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectALL, Me.mnuSelectNone})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.ContextMenuPopup})
        Me.UiCommandManager1.Id = New System.Guid("eb8fcec5-42e5-497a-a7c5-ae18f555b462")
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.VS2005
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        '
        'mnuSelectALL
        '
        Me.mnuSelectALL.Key = "mnuSelectALL"
        Me.mnuSelectALL.Name = "mnuSelectALL"
        Me.mnuSelectALL.Text = "Select All"
        '
        'mnuSelectNone
        '
        Me.mnuSelectNone.Key = "mnuSelectNone"
        Me.mnuSelectNone.Name = "mnuSelectNone"
        Me.mnuSelectNone.Text = "Select None"
        '
        'ContextMenuPopup
        '
        Me.ContextMenuPopup.CommandManager = Me.UiCommandManager1
        Me.ContextMenuPopup.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuSelectALL1, Me.mnuSelectNone1})
        Me.ContextMenuPopup.Key = "ContextMenuPopup"
        '
        'mnuSelectALL1
        '
        Me.mnuSelectALL1.Key = "mnuSelectALL"
        Me.mnuSelectALL1.Name = "mnuSelectALL1"
        '
        'mnuSelectNone1
        '
        Me.mnuSelectNone1.Key = "mnuSelectNone"
        Me.mnuSelectNone1.Name = "mnuSelectNone1"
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
        Me.TopRebar1.Size = New System.Drawing.Size(1009, 0)
        '
        'ImageListCheckStates
        '
        Me.ImageListCheckStates.ImageStream = CType(resources.GetObject("ImageListCheckStates.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListCheckStates.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListCheckStates.Images.SetKeyName(0, "Blank.bmp")
        Me.ImageListCheckStates.Images.SetKeyName(1, "CheckBox_OFF.bmp")
        Me.ImageListCheckStates.Images.SetKeyName(2, "CheckBox_ON.bmp")
        Me.ImageListCheckStates.Images.SetKeyName(3, "CheckBox_TRI.bmp")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GridEX_DateRange)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 334)
        Me.Panel1.TabIndex = 13
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GridEX_Status)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(200, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 334)
        Me.Panel2.TabIndex = 14
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GridEX_ProductList)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(400, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(200, 334)
        Me.Panel3.TabIndex = 15
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.uiPanelProcessContainer)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(600, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(409, 334)
        Me.Panel4.TabIndex = 15
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.GridEX_AvailUsers)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(809, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(200, 334)
        Me.Panel5.TabIndex = 15
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.uiBtnClose)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 334)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1009, 61)
        Me.Panel6.TabIndex = 15
        '
        'uiPanelProcessContainer
        '
        Me.uiPanelProcessContainer.BackColor = System.Drawing.Color.White
        Me.uiPanelProcessContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiPanelProcessContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelProcessContainer.Name = "uiPanelProcessContainer"
        Me.uiPanelProcessContainer.Size = New System.Drawing.Size(409, 334)
        Me.uiPanelProcessContainer.TabIndex = 9
        '
        'frmSelectMultiplesOLP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1009, 395)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.TopRebar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectMultiples"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Multiples"
        CType(Me.GridEX_DateRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX_Status, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX_ProductList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEX_AvailUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuPopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEX_DateRange As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_Status As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_ProductList As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEX_AvailUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiBtnClose As Janus.Windows.EditControls.UIButton
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents ContextMenuPopup As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuSelectALL As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectALL1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuSelectNone1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents ImageListCheckStates As System.Windows.Forms.ImageList
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiPanelProcessContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents usrProcessTreeView As TriStateTreeView
End Class
