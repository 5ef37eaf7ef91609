<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditorDropdownCascade
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditorDropdownCascade))
        Me.imgMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.XtraGridBlending1 = New DevExpress.XtraGrid.Blending.XtraGridBlending()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbVisible = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.lbAvail = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.uiBtnMoveDown = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnMoveUp = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnRemove = New DevExpress.XtraEditors.DropDownButton()
        Me.uiBtnAdd = New DevExpress.XtraEditors.DropDownButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uiBtnIMprtExcel = New DevExpress.XtraEditors.DropDownButton()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.TopRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.UiCommandManager1 = New Janus.Windows.UI.CommandBars.UICommandManager(Me.components)
        Me.BottomRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.mnu_Filter = New Janus.Windows.UI.CommandBars.UICommand("mnu_Filter")
        Me.mnu_Customize = New Janus.Windows.UI.CommandBars.UICommand("mnu_Customize")
        Me.UiContextMenu1 = New Janus.Windows.UI.CommandBars.UIContextMenu()
        Me.mnu_Filter2 = New Janus.Windows.UI.CommandBars.UICommand("mnu_Filter")
        Me.mnu_Customize2 = New Janus.Windows.UI.CommandBars.UICommand("mnu_Customize")
        Me.LeftRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        Me.RightRebar1 = New Janus.Windows.UI.CommandBars.UIRebar()
        CType(Me.lbVisible, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbAvail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "")
        Me.imgMenu.Images.SetKeyName(1, "")
        Me.imgMenu.Images.SetKeyName(2, "")
        Me.imgMenu.Images.SetKeyName(3, "")
        Me.imgMenu.Images.SetKeyName(4, "")
        Me.imgMenu.Images.SetKeyName(5, "")
        Me.imgMenu.Images.SetKeyName(6, "")
        Me.imgMenu.Images.SetKeyName(7, "")
        Me.imgMenu.Images.SetKeyName(8, "")
        Me.imgMenu.Images.SetKeyName(9, "")
        Me.imgMenu.Images.SetKeyName(10, "")
        Me.imgMenu.Images.SetKeyName(11, "")
        Me.imgMenu.Images.SetKeyName(12, "")
        Me.imgMenu.Images.SetKeyName(13, "")
        Me.imgMenu.Images.SetKeyName(14, "")
        Me.imgMenu.Images.SetKeyName(15, "")
        Me.imgMenu.Images.SetKeyName(16, "")
        Me.imgMenu.Images.SetKeyName(17, "")
        Me.imgMenu.Images.SetKeyName(18, "")
        Me.imgMenu.Images.SetKeyName(19, "")
        Me.imgMenu.Images.SetKeyName(20, "")
        Me.imgMenu.Images.SetKeyName(21, "")
        Me.imgMenu.Images.SetKeyName(22, "")
        Me.imgMenu.Images.SetKeyName(23, "")
        Me.imgMenu.Images.SetKeyName(24, "")
        Me.imgMenu.Images.SetKeyName(25, "")
        Me.imgMenu.Images.SetKeyName(26, "")
        Me.imgMenu.Images.SetKeyName(27, "")
        Me.imgMenu.Images.SetKeyName(28, "")
        Me.imgMenu.Images.SetKeyName(29, "")
        Me.imgMenu.Images.SetKeyName(30, "")
        Me.imgMenu.Images.SetKeyName(31, "")
        Me.imgMenu.Images.SetKeyName(32, "")
        Me.imgMenu.Images.SetKeyName(33, "")
        Me.imgMenu.Images.SetKeyName(34, "")
        Me.imgMenu.Images.SetKeyName(35, "")
        Me.imgMenu.Images.SetKeyName(36, "")
        Me.imgMenu.Images.SetKeyName(37, "")
        Me.imgMenu.Images.SetKeyName(38, "")
        Me.imgMenu.Images.SetKeyName(39, "")
        Me.imgMenu.Images.SetKeyName(40, "")
        Me.imgMenu.Images.SetKeyName(41, "")
        Me.imgMenu.Images.SetKeyName(42, "")
        Me.imgMenu.Images.SetKeyName(43, "")
        Me.imgMenu.Images.SetKeyName(44, "")
        Me.imgMenu.Images.SetKeyName(45, "")
        Me.imgMenu.Images.SetKeyName(46, "")
        Me.imgMenu.Images.SetKeyName(47, "")
        Me.imgMenu.Images.SetKeyName(48, "")
        Me.imgMenu.Images.SetKeyName(49, "")
        Me.imgMenu.Images.SetKeyName(50, "")
        Me.imgMenu.Images.SetKeyName(51, "")
        Me.imgMenu.Images.SetKeyName(52, "")
        Me.imgMenu.Images.SetKeyName(53, "")
        Me.imgMenu.Images.SetKeyName(54, "")
        Me.imgMenu.Images.SetKeyName(55, "")
        Me.imgMenu.Images.SetKeyName(56, "")
        Me.imgMenu.Images.SetKeyName(57, "")
        Me.imgMenu.Images.SetKeyName(58, "")
        Me.imgMenu.Images.SetKeyName(59, "")
        Me.imgMenu.Images.SetKeyName(60, "")
        Me.imgMenu.Images.SetKeyName(61, "")
        Me.imgMenu.Images.SetKeyName(62, "")
        Me.imgMenu.Images.SetKeyName(63, "")
        Me.imgMenu.Images.SetKeyName(64, "")
        Me.imgMenu.Images.SetKeyName(65, "")
        Me.imgMenu.Images.SetKeyName(66, "")
        Me.imgMenu.Images.SetKeyName(67, "")
        Me.imgMenu.Images.SetKeyName(68, "")
        Me.imgMenu.Images.SetKeyName(69, "")
        Me.imgMenu.Images.SetKeyName(70, "")
        Me.imgMenu.Images.SetKeyName(71, "")
        Me.imgMenu.Images.SetKeyName(72, "")
        Me.imgMenu.Images.SetKeyName(73, "")
        Me.imgMenu.Images.SetKeyName(74, "")
        Me.imgMenu.Images.SetKeyName(75, "")
        Me.imgMenu.Images.SetKeyName(76, "")
        Me.imgMenu.Images.SetKeyName(77, "")
        Me.imgMenu.Images.SetKeyName(78, "")
        Me.imgMenu.Images.SetKeyName(79, "")
        Me.imgMenu.Images.SetKeyName(80, "")
        Me.imgMenu.Images.SetKeyName(81, "")
        Me.imgMenu.Images.SetKeyName(82, "")
        Me.imgMenu.Images.SetKeyName(83, "")
        Me.imgMenu.Images.SetKeyName(84, "")
        Me.imgMenu.Images.SetKeyName(85, "")
        Me.imgMenu.Images.SetKeyName(86, "")
        Me.imgMenu.Images.SetKeyName(87, "")
        Me.imgMenu.Images.SetKeyName(88, "")
        Me.imgMenu.Images.SetKeyName(89, "ACT_Opps_Dates.bmp")
        Me.imgMenu.Images.SetKeyName(90, "")
        Me.imgMenu.Images.SetKeyName(91, "")
        Me.imgMenu.Images.SetKeyName(92, "")
        Me.imgMenu.Images.SetKeyName(93, "")
        Me.imgMenu.Images.SetKeyName(94, "")
        Me.imgMenu.Images.SetKeyName(95, "")
        Me.imgMenu.Images.SetKeyName(96, "")
        Me.imgMenu.Images.SetKeyName(97, "")
        Me.imgMenu.Images.SetKeyName(98, "")
        Me.imgMenu.Images.SetKeyName(99, "")
        Me.imgMenu.Images.SetKeyName(100, "")
        Me.imgMenu.Images.SetKeyName(101, "")
        Me.imgMenu.Images.SetKeyName(102, "")
        Me.imgMenu.Images.SetKeyName(103, "")
        Me.imgMenu.Images.SetKeyName(104, "")
        Me.imgMenu.Images.SetKeyName(105, "")
        Me.imgMenu.Images.SetKeyName(106, "")
        Me.imgMenu.Images.SetKeyName(107, "")
        Me.imgMenu.Images.SetKeyName(108, "")
        Me.imgMenu.Images.SetKeyName(109, "Docked_Center.bmp")
        Me.imgMenu.Images.SetKeyName(110, "Docked_Footer.bmp")
        Me.imgMenu.Images.SetKeyName(111, "Docked_Left.bmp")
        Me.imgMenu.Images.SetKeyName(112, "Docked_Right.bmp")
        Me.imgMenu.Images.SetKeyName(113, "Docked_Top.bmp")
        Me.imgMenu.Images.SetKeyName(114, "FilterSave.bmp")
        Me.imgMenu.Images.SetKeyName(115, "FilterPanel.bmp")
        Me.imgMenu.Images.SetKeyName(116, "ACT_Opportunity.bmp")
        Me.imgMenu.Images.SetKeyName(117, "ACT_Opps_ProcessStage.bmp")
        Me.imgMenu.Images.SetKeyName(118, "ACT_Opps_Probability.bmp")
        Me.imgMenu.Images.SetKeyName(119, "ACT_Opps_Total.bmp")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(412, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(256, 16)
        Me.Label1.TabIndex = 215
        Me.Label1.Text = "Set the order of the cascading drop downs."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(269, 16)
        Me.Label2.TabIndex = 216
        Me.Label2.Text = "Select then 'Add' fields from the source table."
        '
        'lbVisible
        '
        Me.lbVisible.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbVisible.Location = New System.Drawing.Point(400, 46)
        Me.lbVisible.Name = "lbVisible"
        Me.lbVisible.Size = New System.Drawing.Size(271, 317)
        Me.lbVisible.TabIndex = 208
        '
        'lbAvail
        '
        Me.lbAvail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbAvail.IncrementalSearch = True
        Me.lbAvail.Location = New System.Drawing.Point(12, 46)
        Me.lbAvail.Name = "lbAvail"
        Me.lbAvail.Size = New System.Drawing.Size(270, 317)
        Me.lbAvail.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lbAvail.TabIndex = 207
        '
        'uiBtnMoveDown
        '
        Me.uiBtnMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMoveDown.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnMoveDown.Location = New System.Drawing.Point(298, 171)
        Me.uiBtnMoveDown.Name = "uiBtnMoveDown"
        Me.uiBtnMoveDown.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnMoveDown.ShowArrowButton = False
        Me.uiBtnMoveDown.Size = New System.Drawing.Size(86, 26)
        Me.uiBtnMoveDown.TabIndex = 214
        Me.uiBtnMoveDown.Text = "Move Down"
        '
        'uiBtnMoveUp
        '
        Me.uiBtnMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMoveUp.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnMoveUp.Location = New System.Drawing.Point(298, 139)
        Me.uiBtnMoveUp.Name = "uiBtnMoveUp"
        Me.uiBtnMoveUp.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnMoveUp.ShowArrowButton = False
        Me.uiBtnMoveUp.Size = New System.Drawing.Size(86, 26)
        Me.uiBtnMoveUp.TabIndex = 213
        Me.uiBtnMoveUp.Text = "Move Up"
        '
        'uiBtnRemove
        '
        Me.uiBtnRemove.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnRemove.Location = New System.Drawing.Point(298, 78)
        Me.uiBtnRemove.Name = "uiBtnRemove"
        Me.uiBtnRemove.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnRemove.ShowArrowButton = False
        Me.uiBtnRemove.Size = New System.Drawing.Size(86, 26)
        Me.uiBtnRemove.TabIndex = 212
        Me.uiBtnRemove.Text = "<- Remove"
        '
        'uiBtnAdd
        '
        Me.uiBtnAdd.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnAdd.Location = New System.Drawing.Point(298, 46)
        Me.uiBtnAdd.Name = "uiBtnAdd"
        Me.uiBtnAdd.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnAdd.ShowArrowButton = False
        Me.uiBtnAdd.Size = New System.Drawing.Size(86, 26)
        Me.uiBtnAdd.TabIndex = 211
        Me.uiBtnAdd.Text = "Add->"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.uiBtnIMprtExcel)
        Me.Panel1.Controls.Add(Me.ButtonCancel)
        Me.Panel1.Controls.Add(Me.ButtonOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 378)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(686, 56)
        Me.Panel1.TabIndex = 182
        '
        'uiBtnIMprtExcel
        '
        Me.uiBtnIMprtExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnIMprtExcel.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.uiBtnIMprtExcel.Location = New System.Drawing.Point(15, 12)
        Me.uiBtnIMprtExcel.Name = "uiBtnIMprtExcel"
        Me.uiBtnIMprtExcel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnIMprtExcel.ShowArrowButton = False
        Me.uiBtnIMprtExcel.Size = New System.Drawing.Size(267, 30)
        Me.uiBtnIMprtExcel.TabIndex = 215
        Me.uiBtnIMprtExcel.Text = "Import from an excel speadsheet."
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(582, 12)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(90, 30)
        Me.ButtonCancel.TabIndex = 14
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(472, 12)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(90, 30)
        Me.ButtonOK.TabIndex = 15
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'TopRebar1
        '
        Me.TopRebar1.CommandManager = Me.UiCommandManager1
        Me.TopRebar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopRebar1.Location = New System.Drawing.Point(0, 0)
        Me.TopRebar1.Name = "TopRebar1"
        Me.TopRebar1.Size = New System.Drawing.Size(686, 0)
        '
        'UiCommandManager1
        '
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnu_Filter, Me.mnu_Customize})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenu1})
        '
        '
        '
        Me.UiCommandManager1.EditContextMenu.Key = ""
        Me.UiCommandManager1.Id = New System.Guid("bbe929ce-5046-4e5e-bded-0f546030f697")
        Me.UiCommandManager1.ImageList = Me.imgMenu
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.OfficeColorScheme = CType(4, Janus.Windows.UI.OfficeColorScheme)
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.ShowAddRemoveButton = CType(2, Janus.Windows.UI.InheritableBoolean)
        Me.UiCommandManager1.ShowCustomizeButton = CType(2, Janus.Windows.UI.InheritableBoolean)
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = CType(6, Janus.Windows.UI.VisualStyle)
        '
        'BottomRebar1
        '
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 219)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(662, 0)
        '
        'mnu_Filter
        '
        Me.mnu_Filter.ImageIndex = 93
        Me.mnu_Filter.Key = "mnu_Filter"
        Me.mnu_Filter.Name = "mnu_Filter"
        Me.mnu_Filter.Text = "Filter Row"
        Me.mnu_Filter.ToolTipText = "Turn ON/OFF in-line filter row"
        '
        'mnu_Customize
        '
        Me.mnu_Customize.ImageIndex = 68
        Me.mnu_Customize.Key = "mnu_Customize"
        Me.mnu_Customize.Name = "mnu_Customize"
        Me.mnu_Customize.Text = "Customize Columns..."
        Me.mnu_Customize.ToolTipText = "Open Customize Columns..."
        '
        'UiContextMenu1
        '
        Me.UiContextMenu1.CommandManager = Me.UiCommandManager1
        Me.UiContextMenu1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnu_Filter2, Me.mnu_Customize2})
        Me.UiContextMenu1.Key = "ContextMenu1"
        '
        'mnu_Filter2
        '
        Me.mnu_Filter2.Key = "mnu_Filter"
        Me.mnu_Filter2.Name = "mnu_Filter2"
        '
        'mnu_Customize2
        '
        Me.mnu_Customize2.Key = "mnu_Customize"
        Me.mnu_Customize2.Name = "mnu_Customize2"
        '
        'LeftRebar1
        '
        Me.LeftRebar1.CommandManager = Me.UiCommandManager1
        Me.LeftRebar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftRebar1.Location = New System.Drawing.Point(0, 28)
        Me.LeftRebar1.Name = "LeftRebar1"
        Me.LeftRebar1.Size = New System.Drawing.Size(0, 191)
        '
        'RightRebar1
        '
        Me.RightRebar1.CommandManager = Me.UiCommandManager1
        Me.RightRebar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RightRebar1.Location = New System.Drawing.Point(662, 28)
        Me.RightRebar1.Name = "RightRebar1"
        Me.RightRebar1.Size = New System.Drawing.Size(0, 191)
        '
        'EditorDropdownCascade
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(686, 434)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbVisible)
        Me.Controls.Add(Me.lbAvail)
        Me.Controls.Add(Me.uiBtnMoveDown)
        Me.Controls.Add(Me.uiBtnMoveUp)
        Me.Controls.Add(Me.uiBtnRemove)
        Me.Controls.Add(Me.uiBtnAdd)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TopRebar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditorDropdownCascade"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editor Dropdown Cascade"
        CType(Me.lbVisible, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbAvail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiContextMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnu_Filter As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_Customize As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu1 As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents mnu_Filter2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnu_Customize2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents lbVisible As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents lbAvail As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents uiBtnMoveDown As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnMoveUp As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnRemove As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnAdd As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uiBtnIMprtExcel As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents XtraGridBlending1 As DevExpress.XtraGrid.Blending.XtraGridBlending
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
