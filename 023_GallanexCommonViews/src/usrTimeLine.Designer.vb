<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class usrTimeLine
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    ''NOTE: The following procedure is required by the Windows Form Designer
    ''It can be modified using the Windows Form Designer.
    ''Do not modify it using the code editor.
    Private components As System.ComponentModel.IContainer
    Private WithEvents timeLine1 As Janus.Windows.TimeLine.TimeLine
    Private WithEvents imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnkTimeLine As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents uiBtnGroupBy As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents uiBtnSettings As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents ImgPanels As System.Windows.Forms.ImageList
    Friend WithEvents pnlCalendarHeader As System.Windows.Forms.Panel
    Friend WithEvents uiBtnNext As UI.ImpactControls.iButton
    Friend WithEvents uiBtnPrevious As UI.ImpactControls.iButton
    Friend WithEvents lblCalendarHeader As System.Windows.Forms.Label
    Friend WithEvents btnToggleTimeline As DevExpress.XtraEditors.DropDownButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim timeLine1_Layout_0 As Janus.Windows.TimeLine.TimeLineLayout = New Janus.Windows.TimeLine.TimeLineLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrTimeLine))
        Dim timeLine1_Layout_1 As Janus.Windows.TimeLine.TimeLineLayout = New Janus.Windows.TimeLine.TimeLineLayout
        Dim timeLine1_Layout_2 As Janus.Windows.TimeLine.TimeLineLayout = New Janus.Windows.TimeLine.TimeLineLayout
        Me.timeLine1 = New Janus.Windows.TimeLine.TimeLine
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnkTimeLine = New System.Windows.Forms.Panel
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.pnlCalendarHeader = New System.Windows.Forms.Panel
        Me.uiBtnNext = New Gallanex.Common.UI.ImpactControls.iButton
        Me.ImgPanels = New System.Windows.Forms.ImageList(Me.components)
        Me.uiBtnSettings = New DevExpress.XtraEditors.DropDownButton
        Me.uiBtnPrevious = New Gallanex.Common.UI.ImpactControls.iButton
        Me.uiBtnGroupBy = New DevExpress.XtraEditors.DropDownButton
        Me.lblCalendarHeader = New System.Windows.Forms.Label
        Me.btnToggleTimeline = New DevExpress.XtraEditors.DropDownButton
        CType(Me.timeLine1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnkTimeLine.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlCalendarHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'timeLine1
        '
        Me.timeLine1.BorderStyle = Janus.Windows.TimeLine.BorderStyle.FixedSingle
        Me.timeLine1.BottomTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Week
        Me.timeLine1.DataMember = "Appointments"
        Me.timeLine1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.timeLine1.DropDownCalendar.Name = ""
        Me.timeLine1.EndTimeMember = "EndDate"
        Me.timeLine1.FirstDate = New Date(2005, 11, 14, 0, 0, 0, 0)
        Me.timeLine1.FlatBorderColor = System.Drawing.SystemColors.ControlDark
        Me.timeLine1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.timeLine1.GridLines = Janus.Windows.TimeLine.GridLines.None
        Me.timeLine1.GridLineStyle = Janus.Windows.TimeLine.GridLineStyle.Dot
        Me.timeLine1.ItemsLineStyle = Janus.Windows.TimeLine.ItemsLineStyle.MultiRow
        timeLine1_Layout_0.DataMember = "Appointments"
        timeLine1_Layout_0.Key = "MonthInterval"
        timeLine1_Layout_0.LayoutString = resources.GetString("timeLine1_Layout_0.LayoutString")
        timeLine1_Layout_1.DataMember = "Appointments"
        timeLine1_Layout_1.IsCurrentLayout = True
        timeLine1_Layout_1.Key = "WeekInterval"
        timeLine1_Layout_1.LayoutString = resources.GetString("timeLine1_Layout_1.LayoutString")
        timeLine1_Layout_2.DataMember = "Appointments"
        timeLine1_Layout_2.Key = "DayInterval"
        timeLine1_Layout_2.LayoutString = resources.GetString("timeLine1_Layout_2.LayoutString")
        Me.timeLine1.Layouts.AddRange(New Janus.Windows.TimeLine.TimeLineLayout() {timeLine1_Layout_0, timeLine1_Layout_1, timeLine1_Layout_2})
        Me.timeLine1.Location = New System.Drawing.Point(0, 0)
        Me.timeLine1.MaxDate = New Date(9998, 12, 31, 23, 59, 59, 0)
        Me.timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Month
        Me.timeLine1.Name = "timeLine1"
        Me.timeLine1.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.timeLine1.OfficeScrollBarStyle = Janus.Windows.TimeLine.OfficeScrollBarStyle.Office2000
        Me.timeLine1.ScrollBarStyle.ControlColor = System.Drawing.SystemColors.Control
        Me.timeLine1.ScrollBarStyle.ControlTextColor = System.Drawing.SystemColors.ControlText
        Me.timeLine1.ScrollBarStyle.ScrollBarColor = System.Drawing.SystemColors.ScrollBar
        Me.timeLine1.ShowItemsDurationBar = False
        Me.timeLine1.Size = New System.Drawing.Size(785, 251)
        Me.timeLine1.StartTimeMember = "StartDate"
        Me.timeLine1.TabIndex = 5
        Me.timeLine1.Text = "timeLine1"
        Me.timeLine1.TextMember = "Subject"
        Me.timeLine1.TooltipFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.timeLine1.ToolTipMember = "Description"
        Me.timeLine1.VisualStyle = Janus.Windows.TimeLine.VisualStyle.Office2003
        '
        'imageList1
        '
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.imageList1.Images.SetKeyName(0, "calendar_view_week.png")
        Me.imageList1.Images.SetKeyName(1, "calendar_view_day.png")
        Me.imageList1.Images.SetKeyName(2, "calendar_view_month.png")
        Me.imageList1.Images.SetKeyName(3, "scale_image.png")
        Me.imageList1.Images.SetKeyName(4, "tb_Group.png")
        Me.imageList1.Images.SetKeyName(5, "tb_Design.png")
        Me.imageList1.Images.SetKeyName(6, "tb_Layout.png")
        '
        'pnkTimeLine
        '
        Me.pnkTimeLine.Controls.Add(Me.timeLine1)
        Me.pnkTimeLine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnkTimeLine.Location = New System.Drawing.Point(0, 35)
        Me.pnkTimeLine.Name = "pnkTimeLine"
        Me.pnkTimeLine.Size = New System.Drawing.Size(785, 251)
        Me.pnkTimeLine.TabIndex = 6
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.pnlCalendarHeader)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(785, 35)
        Me.pnlTop.TabIndex = 7
        '
        'pnlCalendarHeader
        '
        Me.pnlCalendarHeader.BackColor = System.Drawing.Color.White
        Me.pnlCalendarHeader.Controls.Add(Me.btnToggleTimeline)
        Me.pnlCalendarHeader.Controls.Add(Me.uiBtnNext)
        Me.pnlCalendarHeader.Controls.Add(Me.uiBtnSettings)
        Me.pnlCalendarHeader.Controls.Add(Me.uiBtnPrevious)
        Me.pnlCalendarHeader.Controls.Add(Me.uiBtnGroupBy)
        Me.pnlCalendarHeader.Controls.Add(Me.lblCalendarHeader)
        Me.pnlCalendarHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCalendarHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlCalendarHeader.Name = "pnlCalendarHeader"
        Me.pnlCalendarHeader.Size = New System.Drawing.Size(785, 35)
        Me.pnlCalendarHeader.TabIndex = 200
        '
        'uiBtnNext
        '
        Me.uiBtnNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnNext.FlatAppearance.BorderSize = 0
        Me.uiBtnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnNext.ImageKey = "resultset_next.png"
        Me.uiBtnNext.ImageList = Me.ImgPanels
        Me.uiBtnNext.Location = New System.Drawing.Point(30, 5)
        Me.uiBtnNext.Name = "uiBtnNext"
        Me.uiBtnNext.Size = New System.Drawing.Size(19, 23)
        Me.uiBtnNext.TabIndex = 2
        Me.uiBtnNext.UseVisualStyleBackColor = False
        '
        'ImgPanels
        '
        Me.ImgPanels.ImageStream = CType(resources.GetObject("ImgPanels.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgPanels.TransparentColor = System.Drawing.Color.Magenta
        Me.ImgPanels.Images.SetKeyName(0, "panel_Events.bmp")
        Me.ImgPanels.Images.SetKeyName(1, "panel_Priorities.bmp")
        Me.ImgPanels.Images.SetKeyName(2, "panel_Types.bmp")
        Me.ImgPanels.Images.SetKeyName(3, "panel_Options.bmp")
        Me.ImgPanels.Images.SetKeyName(4, "panel_Dates.bmp")
        Me.ImgPanels.Images.SetKeyName(5, "panel_Color.bmp")
        Me.ImgPanels.Images.SetKeyName(6, "panel_Users.bmp")
        Me.ImgPanels.Images.SetKeyName(7, "new.bmp")
        Me.ImgPanels.Images.SetKeyName(8, "TaskListPlus16.bmp")
        Me.ImgPanels.Images.SetKeyName(9, "DayView.bmp")
        Me.ImgPanels.Images.SetKeyName(10, "Schedule.bmp")
        Me.ImgPanels.Images.SetKeyName(11, "MonthView.bmp")
        Me.ImgPanels.Images.SetKeyName(12, "WorkWeekView.bmp")
        Me.ImgPanels.Images.SetKeyName(13, "WeekView.bmp")
        Me.ImgPanels.Images.SetKeyName(14, "TimeLine.bmp")
        Me.ImgPanels.Images.SetKeyName(15, "resultset_previous.png")
        Me.ImgPanels.Images.SetKeyName(16, "resultset_next.png")
        '
        'uiBtnSettings
        '
        Me.uiBtnSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnSettings.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnSettings.ImageOptions.ImageIndex = 5
        Me.uiBtnSettings.ImageOptions.ImageList = Me.imageList1
        Me.uiBtnSettings.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.uiBtnSettings.Location = New System.Drawing.Point(682, 6)
        Me.uiBtnSettings.Name = "uiBtnSettings"
        Me.uiBtnSettings.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnSettings.Size = New System.Drawing.Size(95, 23)
        Me.uiBtnSettings.TabIndex = 199
        Me.uiBtnSettings.Text = "Settings"
        '
        'uiBtnPrevious
        '
        Me.uiBtnPrevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.uiBtnPrevious.FlatAppearance.BorderSize = 0
        Me.uiBtnPrevious.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnPrevious.ImageKey = "resultset_previous.png"
        Me.uiBtnPrevious.ImageList = Me.ImgPanels
        Me.uiBtnPrevious.Location = New System.Drawing.Point(8, 5)
        Me.uiBtnPrevious.Name = "uiBtnPrevious"
        Me.uiBtnPrevious.Size = New System.Drawing.Size(19, 23)
        Me.uiBtnPrevious.TabIndex = 1
        Me.uiBtnPrevious.UseVisualStyleBackColor = False
        '
        'uiBtnGroupBy
        '
        Me.uiBtnGroupBy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnGroupBy.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnGroupBy.ImageOptions.ImageIndex = 4
        Me.uiBtnGroupBy.ImageOptions.ImageList = Me.imageList1
        Me.uiBtnGroupBy.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.uiBtnGroupBy.Location = New System.Drawing.Point(578, 6)
        Me.uiBtnGroupBy.Name = "uiBtnGroupBy"
        Me.uiBtnGroupBy.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnGroupBy.Size = New System.Drawing.Size(95, 23)
        Me.uiBtnGroupBy.TabIndex = 197
        Me.uiBtnGroupBy.Text = "Group By"
        '
        'lblCalendarHeader
        '
        Me.lblCalendarHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalendarHeader.Location = New System.Drawing.Point(134, 5)
        Me.lblCalendarHeader.Name = "lblCalendarHeader"
        Me.lblCalendarHeader.Size = New System.Drawing.Size(321, 23)
        Me.lblCalendarHeader.TabIndex = 0
        '
        'btnToggleTimeline
        '
        Me.btnToggleTimeline.ActAsDropDown = False
        Me.btnToggleTimeline.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnToggleTimeline.Appearance.Options.UseFont = True
        Me.btnToggleTimeline.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnToggleTimeline.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnToggleTimeline.Location = New System.Drawing.Point(55, 4)
        Me.btnToggleTimeline.LookAndFeel.SkinName = "Caramel"
        Me.btnToggleTimeline.LookAndFeel.UseWindowsXPTheme = True
        Me.btnToggleTimeline.Name = "btnToggleTimeline"
        Me.btnToggleTimeline.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btnToggleTimeline.Size = New System.Drawing.Size(61, 26)
        Me.btnToggleTimeline.TabIndex = 223
        Me.btnToggleTimeline.Text = "Schedule"
        Me.btnToggleTimeline.ToolTip = "Toggle Time / Schedule"
        '
        'usrTimeLine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnkTimeLine)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "usrTimeLine"
        Me.Size = New System.Drawing.Size(785, 286)
        CType(Me.timeLine1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnkTimeLine.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlCalendarHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
