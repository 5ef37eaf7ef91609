<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivityAlarms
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmActivityAlarms))
        Me.pnlActivitiesDue = New System.Windows.Forms.Panel()
        Me.UiBtnShowTimeLine = New Janus.Windows.EditControls.UIButton()
        Me.btnOk = New Janus.Windows.EditControls.UIButton()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.Ribbon1 = New Janus.Windows.Ribbon.Ribbon()
        Me.imlLarge = New System.Windows.Forms.ImageList(Me.components)
        Me.RibbonTab1 = New Janus.Windows.Ribbon.RibbonTab()
        Me.RibbonGroup1 = New Janus.Windows.Ribbon.RibbonGroup()
        Me.rbnOpen = New Janus.Windows.Ribbon.ButtonCommand()
        Me.RibbonGroup3 = New Janus.Windows.Ribbon.RibbonGroup()
        Me.rbnAlarms = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnActivities = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnPowerNotes = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rnbAbout = New Janus.Windows.Ribbon.ButtonCommand()
        Me.RibbonGroup4 = New Janus.Windows.Ribbon.RibbonGroup()
        Me.rbnOrientation = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnPrint = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnDetails = New Janus.Windows.Ribbon.ButtonCommand()
        Me.RibbonGroup2 = New Janus.Windows.Ribbon.RibbonGroup()
        Me.rbnSelectAll = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnSnooze = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnClearAlarm = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnClearActivity = New Janus.Windows.Ribbon.ButtonCommand()
        Me.rbnReschedule = New Janus.Windows.Ribbon.ButtonCommand()
        Me.RibbonGroup6 = New Janus.Windows.Ribbon.RibbonGroup()
        Me.rbnClose = New Janus.Windows.Ribbon.ButtonCommand()
        Me.icons = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlActivitiesALL = New System.Windows.Forms.Panel()
        Me.pnlPowerNotes = New System.Windows.Forms.Panel()
        Me.pnlAbout = New System.Windows.Forms.Panel()
        Me.pnlBottom.SuspendLayout()
        CType(Me.Ribbon1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlActivitiesDue
        '
        Me.pnlActivitiesDue.Location = New System.Drawing.Point(0, 146)
        Me.pnlActivitiesDue.Name = "pnlActivitiesDue"
        Me.pnlActivitiesDue.Size = New System.Drawing.Size(190, 237)
        Me.pnlActivitiesDue.TabIndex = 2
        '
        'UiBtnShowTimeLine
        '
        Me.UiBtnShowTimeLine.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UiBtnShowTimeLine.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UiBtnShowTimeLine.Location = New System.Drawing.Point(12, 8)
        Me.UiBtnShowTimeLine.Name = "UiBtnShowTimeLine"
        Me.UiBtnShowTimeLine.Size = New System.Drawing.Size(100, 30)
        Me.UiBtnShowTimeLine.TabIndex = 13
        Me.UiBtnShowTimeLine.Text = "Show Timeline"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.Location = New System.Drawing.Point(765, 8)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(100, 30)
        Me.btnOk.TabIndex = 12
        Me.btnOk.Text = "OK"
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.UiBtnShowTimeLine)
        Me.pnlBottom.Controls.Add(Me.btnOk)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 405)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(875, 46)
        Me.pnlBottom.TabIndex = 3
        Me.pnlBottom.Visible = False
        '
        'Ribbon1
        '
        Me.Ribbon1.ControlBoxIcon = CType(resources.GetObject("Ribbon1.ControlBoxIcon"), System.Drawing.Icon)
        Me.Ribbon1.ControlBoxMenu.SuperTipSettings.ImageListProvider = Me.Ribbon1.ControlBoxMenu
        Me.Ribbon1.ImageList = Me.imlLarge
        Me.Ribbon1.LargeImageList = Me.imlLarge
        Me.Ribbon1.Location = New System.Drawing.Point(0, 0)
        Me.Ribbon1.Name = "Ribbon1"
        Me.Ribbon1.ShowControlBoxButton = False
        Me.Ribbon1.ShowCustomizeButton = False
        Me.Ribbon1.ShowQuickCustomizeMenu = False
        Me.Ribbon1.Size = New System.Drawing.Size(875, 122)
        Me.Ribbon1.SuperTipComponent.AutoPopDelay = 2000
        Me.Ribbon1.SuperTipComponent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ribbon1.SuperTipComponent.ImageList = Me.imlLarge
        Me.Ribbon1.TabIndex = 5
        Me.Ribbon1.Tabs.AddRange(New Janus.Windows.Ribbon.RibbonTab() {Me.RibbonTab1})
        Me.Ribbon1.TabStripHeight = 0
        '
        'imlLarge
        '
        Me.imlLarge.ImageStream = CType(resources.GetObject("imlLarge.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlLarge.TransparentColor = System.Drawing.Color.Fuchsia
        Me.imlLarge.Images.SetKeyName(0, "print_Save.bmp")
        Me.imlLarge.Images.SetKeyName(1, "print_Open.bmp")
        Me.imlLarge.Images.SetKeyName(2, "print_PrintPrinter.bmp")
        Me.imlLarge.Images.SetKeyName(3, "print_Print.bmp")
        Me.imlLarge.Images.SetKeyName(4, "print_Scale.bmp")
        Me.imlLarge.Images.SetKeyName(5, "print_Margins.bmp")
        Me.imlLarge.Images.SetKeyName(6, "print_Orientation.bmp")
        Me.imlLarge.Images.SetKeyName(7, "print_Size.bmp")
        Me.imlLarge.Images.SetKeyName(8, "print_FirstPage.bmp")
        Me.imlLarge.Images.SetKeyName(9, "print_PrevPage.bmp")
        Me.imlLarge.Images.SetKeyName(10, "print_NextPage.bmp")
        Me.imlLarge.Images.SetKeyName(11, "print_LastPage.bmp")
        Me.imlLarge.Images.SetKeyName(12, "Actual Size.ico")
        Me.imlLarge.Images.SetKeyName(13, "print_Export.bmp")
        Me.imlLarge.Images.SetKeyName(14, "print_Email.bmp")
        Me.imlLarge.Images.SetKeyName(15, "Close.ico")
        '
        'RibbonTab1
        '
        Me.RibbonTab1.Groups.AddRange(New Janus.Windows.Ribbon.RibbonGroup() {Me.RibbonGroup1, Me.RibbonGroup3, Me.RibbonGroup4, Me.RibbonGroup2, Me.RibbonGroup6})
        Me.RibbonTab1.Key = "RibbonTab1"
        Me.RibbonTab1.Name = "RibbonTab1"
        Me.RibbonTab1.Text = "Sidekick for ACT!"
        '
        'RibbonGroup1
        '
        Me.RibbonGroup1.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnOpen})
        Me.RibbonGroup1.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup1
        Me.RibbonGroup1.ImageKey = ""
        Me.RibbonGroup1.Key = "RibbonGroup1"
        Me.RibbonGroup1.Name = "RibbonGroup1"
        Me.RibbonGroup1.SuperTipSettings.ImageListProvider = Me.RibbonGroup1
        Me.RibbonGroup1.Text = "Document"
        '
        'rbnOpen
        '
        Me.rbnOpen.Enabled = False
        Me.rbnOpen.ImageIndex = 1
        Me.rbnOpen.Key = "rbnOpen"
        Me.rbnOpen.LargeImageIndex = 1
        Me.rbnOpen.Name = "rbnOpen"
        Me.rbnOpen.SuperTipSettings.ImageListProvider = Me.rbnOpen
        Me.rbnOpen.Text = "Open"
        '
        'RibbonGroup3
        '
        Me.RibbonGroup3.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnAlarms, Me.rbnActivities, Me.rbnPowerNotes, Me.rnbAbout})
        Me.RibbonGroup3.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup3
        Me.RibbonGroup3.ImageKey = ""
        Me.RibbonGroup3.Key = "RibbonGroup3"
        Me.RibbonGroup3.Name = "RibbonGroup3"
        Me.RibbonGroup3.SuperTipSettings.ImageListProvider = Me.RibbonGroup3
        Me.RibbonGroup3.Text = "Page Size"
        '
        'rbnAlarms
        '
        Me.rbnAlarms.ImageIndex = 4
        Me.rbnAlarms.Key = "rbnAlarms"
        Me.rbnAlarms.LargeIcon = CType(resources.GetObject("rbnAlarms.LargeIcon"), System.Drawing.Icon)
        Me.rbnAlarms.LargeImageIndex = 4
        Me.rbnAlarms.Name = "rbnAlarms"
        Me.rbnAlarms.SuperTipSettings.ImageListProvider = Me.rbnAlarms
        Me.rbnAlarms.Text = "Alarms"
        '
        'rbnActivities
        '
        Me.rbnActivities.ImageIndex = 5
        Me.rbnActivities.Key = "rbnActivities"
        Me.rbnActivities.LargeIcon = CType(resources.GetObject("rbnActivities.LargeIcon"), System.Drawing.Icon)
        Me.rbnActivities.LargeImageIndex = 5
        Me.rbnActivities.Name = "rbnActivities"
        Me.rbnActivities.SuperTipSettings.ImageListProvider = Me.rbnActivities
        Me.rbnActivities.Text = "Activities Alarmed"
        '
        'rbnPowerNotes
        '
        Me.rbnPowerNotes.Image = CType(resources.GetObject("rbnPowerNotes.Image"), System.Drawing.Image)
        Me.rbnPowerNotes.Key = "rbnPowerNotes"
        Me.rbnPowerNotes.LargeImageIndex = 7
        Me.rbnPowerNotes.Name = "rbnPowerNotes"
        Me.rbnPowerNotes.SuperTipSettings.ImageListProvider = Me.rbnPowerNotes
        Me.rbnPowerNotes.Text = "Power Notes"
        '
        'rnbAbout
        '
        Me.rnbAbout.Image = CType(resources.GetObject("rnbAbout.Image"), System.Drawing.Image)
        Me.rnbAbout.Key = "rnbAbout"
        Me.rnbAbout.Name = "rnbAbout"
        Me.rnbAbout.SuperTipSettings.ImageListProvider = Me.rnbAbout
        Me.rnbAbout.Text = "About"
        '
        'RibbonGroup4
        '
        Me.RibbonGroup4.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnOrientation, Me.rbnPrint, Me.rbnDetails})
        Me.RibbonGroup4.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup4
        Me.RibbonGroup4.ImageKey = ""
        Me.RibbonGroup4.Key = "RibbonGroup4"
        Me.RibbonGroup4.Name = "RibbonGroup4"
        Me.RibbonGroup4.SuperTipSettings.ImageListProvider = Me.RibbonGroup4
        Me.RibbonGroup4.Text = "Navigation"
        '
        'rbnOrientation
        '
        Me.rbnOrientation.ImageIndex = 6
        Me.rbnOrientation.Key = "rbnOrientation"
        Me.rbnOrientation.LargeImageIndex = 6
        Me.rbnOrientation.Name = "rbnOrientation"
        Me.rbnOrientation.SuperTipSettings.ImageListProvider = Me.rbnOrientation
        Me.rbnOrientation.Text = "Layout Style"
        '
        'rbnPrint
        '
        Me.rbnPrint.ImageIndex = 3
        Me.rbnPrint.Key = "rbnPrint"
        Me.rbnPrint.LargeImageIndex = 3
        Me.rbnPrint.Name = "rbnPrint"
        Me.rbnPrint.SuperTipSettings.ImageListProvider = Me.rbnPrint
        Me.rbnPrint.Text = "Print"
        '
        'rbnDetails
        '
        Me.rbnDetails.Image = CType(resources.GetObject("rbnDetails.Image"), System.Drawing.Image)
        Me.rbnDetails.Key = "rbnDetails"
        Me.rbnDetails.Name = "rbnDetails"
        Me.rbnDetails.SuperTipSettings.ImageListProvider = Me.rbnDetails
        Me.rbnDetails.Text = "Details"
        '
        'RibbonGroup2
        '
        Me.RibbonGroup2.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnSelectAll, Me.rbnSnooze, Me.rbnClearAlarm, Me.rbnClearActivity, Me.rbnReschedule})
        Me.RibbonGroup2.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup2
        Me.RibbonGroup2.Key = "RibbonGroup2"
        Me.RibbonGroup2.Name = "RibbonGroup2"
        Me.RibbonGroup2.SuperTipSettings.ImageListProvider = Me.RibbonGroup2
        Me.RibbonGroup2.Text = "Actions"
        '
        'rbnSelectAll
        '
        Me.rbnSelectAll.ImageIndex = 4
        Me.rbnSelectAll.Key = "rbnSelectAll"
        Me.rbnSelectAll.Name = "rbnSelectAll"
        Me.rbnSelectAll.SuperTipSettings.ImageListProvider = Me.rbnSelectAll
        Me.rbnSelectAll.Text = "Select ALl"
        '
        'rbnSnooze
        '
        Me.rbnSnooze.ImageIndex = 5
        Me.rbnSnooze.Key = "rbnSnooze"
        Me.rbnSnooze.Name = "rbnSnooze"
        Me.rbnSnooze.SuperTipSettings.ImageListProvider = Me.rbnSnooze
        Me.rbnSnooze.Text = "Snooze..."
        '
        'rbnClearAlarm
        '
        Me.rbnClearAlarm.ImageIndex = 4
        Me.rbnClearAlarm.Key = "rbnClearAlarm"
        Me.rbnClearAlarm.Name = "rbnClearAlarm"
        Me.rbnClearAlarm.SuperTipSettings.ImageListProvider = Me.rbnClearAlarm
        Me.rbnClearAlarm.Text = "Clear Alarm"
        '
        'rbnClearActivity
        '
        Me.rbnClearActivity.ImageIndex = 7
        Me.rbnClearActivity.Key = "rbnClearActivity"
        Me.rbnClearActivity.Name = "rbnClearActivity"
        Me.rbnClearActivity.SuperTipSettings.ImageListProvider = Me.rbnClearActivity
        Me.rbnClearActivity.Text = "Clear Activity"
        '
        'rbnReschedule
        '
        Me.rbnReschedule.ImageIndex = 12
        Me.rbnReschedule.Key = "rbnReschedule"
        Me.rbnReschedule.Name = "rbnReschedule"
        Me.rbnReschedule.SuperTipSettings.ImageListProvider = Me.rbnReschedule
        Me.rbnReschedule.Text = "Reschedule..."
        '
        'RibbonGroup6
        '
        Me.RibbonGroup6.Commands.AddRange(New Janus.Windows.Ribbon.CommandBase() {Me.rbnClose})
        Me.RibbonGroup6.DialogButtonSuperTipSettings.ImageListProvider = Me.RibbonGroup6
        Me.RibbonGroup6.ImageKey = ""
        Me.RibbonGroup6.Key = "RibbonGroup6"
        Me.RibbonGroup6.Name = "RibbonGroup6"
        Me.RibbonGroup6.SuperTipSettings.ImageListProvider = Me.RibbonGroup6
        Me.RibbonGroup6.Text = "Close"
        '
        'rbnClose
        '
        Me.rbnClose.ImageIndex = 15
        Me.rbnClose.Key = "rbnClose"
        Me.rbnClose.LargeImageIndex = 15
        Me.rbnClose.Name = "rbnClose"
        Me.rbnClose.SuperTipSettings.ImageListProvider = Me.rbnClose
        Me.rbnClose.Text = "Close"
        '
        'icons
        '
        Me.icons.ImageStream = CType(resources.GetObject("icons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.icons.TransparentColor = System.Drawing.Color.Transparent
        Me.icons.Images.SetKeyName(0, "")
        Me.icons.Images.SetKeyName(1, "")
        Me.icons.Images.SetKeyName(2, "")
        Me.icons.Images.SetKeyName(3, "")
        Me.icons.Images.SetKeyName(4, "")
        Me.icons.Images.SetKeyName(5, "")
        Me.icons.Images.SetKeyName(6, "")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        '
        'pnlActivitiesALL
        '
        Me.pnlActivitiesALL.Location = New System.Drawing.Point(225, 152)
        Me.pnlActivitiesALL.Name = "pnlActivitiesALL"
        Me.pnlActivitiesALL.Size = New System.Drawing.Size(190, 237)
        Me.pnlActivitiesALL.TabIndex = 6
        '
        'pnlPowerNotes
        '
        Me.pnlPowerNotes.Location = New System.Drawing.Point(455, 152)
        Me.pnlPowerNotes.Name = "pnlPowerNotes"
        Me.pnlPowerNotes.Size = New System.Drawing.Size(190, 237)
        Me.pnlPowerNotes.TabIndex = 3
        '
        'pnlAbout
        '
        Me.pnlAbout.Location = New System.Drawing.Point(677, 152)
        Me.pnlAbout.Name = "pnlAbout"
        Me.pnlAbout.Size = New System.Drawing.Size(190, 237)
        Me.pnlAbout.TabIndex = 3
        '
        'frmActivityAlarms
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(875, 451)
        Me.Controls.Add(Me.pnlAbout)
        Me.Controls.Add(Me.pnlPowerNotes)
        Me.Controls.Add(Me.pnlActivitiesALL)
        Me.Controls.Add(Me.pnlActivitiesDue)
        Me.Controls.Add(Me.Ribbon1)
        Me.Controls.Add(Me.pnlBottom)
        Me.Name = "frmActivityAlarms"
        Me.Text = "ACT! Alarms"
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.Ribbon1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlActivitiesDue As System.Windows.Forms.Panel
    Friend WithEvents UiBtnShowTimeLine As Janus.Windows.EditControls.UIButton
    Friend WithEvents btnOk As Janus.Windows.EditControls.UIButton
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents Ribbon1 As Janus.Windows.Ribbon.Ribbon
    Friend WithEvents RibbonTab1 As Janus.Windows.Ribbon.RibbonTab
    Friend WithEvents RibbonGroup1 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnOpen As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnPrint As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup3 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnAlarms As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnActivities As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnOrientation As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnPowerNotes As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup4 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents RibbonGroup6 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnClose As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents icons As System.Windows.Forms.ImageList
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents imlLarge As System.Windows.Forms.ImageList
    Friend WithEvents pnlActivitiesALL As System.Windows.Forms.Panel
    Friend WithEvents pnlPowerNotes As System.Windows.Forms.Panel
    Friend WithEvents pnlAbout As System.Windows.Forms.Panel
    Friend WithEvents rnbAbout As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents RibbonGroup2 As Janus.Windows.Ribbon.RibbonGroup
    Friend WithEvents rbnSelectAll As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnSnooze As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnClearAlarm As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnClearActivity As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnReschedule As Janus.Windows.Ribbon.ButtonCommand
    Friend WithEvents rbnDetails As Janus.Windows.Ribbon.ButtonCommand
End Class
