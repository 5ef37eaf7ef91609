<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrSchedule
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

    Friend WithEvents Schedule1 As Janus.Windows.Schedule.Schedule

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Schedule1 = New Janus.Windows.Schedule.Schedule
        CType(Me.Schedule1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Schedule1
        '
        Me.Schedule1.AddNewMode = Janus.Windows.Schedule.AddNewMode.ShowEditControl
        Me.Schedule1.AllDayAreaBackgroundStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Schedule1.AllDayEventsAlignment = System.Drawing.StringAlignment.Far
        Me.Schedule1.AllowDayResize = False
        Me.Schedule1.AllowDelete = False
        Me.Schedule1.AllowEdit = False
        Me.Schedule1.BackColor = System.Drawing.SystemColors.Control
        Me.Schedule1.BorderStyle = Janus.Windows.Schedule.BorderStyle.None
        Me.Schedule1.ClockStyle = Janus.Windows.Schedule.ClockStyle.None
        Me.Schedule1.Date = New Date(2010, 8, 9, 0, 0, 0, 0)
        Me.Schedule1.Dates.Add(New Date(2010, 8, 9, 0, 0, 0, 0))
        Me.Schedule1.Dates.Add(New Date(2010, 8, 10, 0, 0, 0, 0))
        Me.Schedule1.Dates.Add(New Date(2010, 8, 11, 0, 0, 0, 0))
        Me.Schedule1.Dates.Add(New Date(2010, 8, 12, 0, 0, 0, 0))
        Me.Schedule1.Dates.Add(New Date(2010, 8, 13, 0, 0, 0, 0))
        Me.Schedule1.DayEndHour = 19
        Me.Schedule1.DayNavigationButtons = True
        Me.Schedule1.DayStartHour = 7
        Me.Schedule1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Schedule1.FirstVisibleTime = System.TimeSpan.Parse("07:00:00")
        Me.Schedule1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Schedule1.GridLineColor = System.Drawing.SystemColors.ActiveCaption
        Me.Schedule1.HeaderAppearance = Janus.Windows.Schedule.Appearance.Flat
        Me.Schedule1.HideSelection = Janus.Windows.Schedule.HideSelection.HideOutOfFocus
        Me.Schedule1.HighlightCurrentTime = Janus.Windows.Schedule.TriState.[False]
        Me.Schedule1.HourBackgroundStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(206, Byte), Integer))
        Me.Schedule1.Location = New System.Drawing.Point(0, 0)
        Me.Schedule1.MaxAllDayRows = 5
        Me.Schedule1.MultiSelect = False
        Me.Schedule1.Name = "Schedule1"
        Me.Schedule1.OfficeColorScheme = Janus.Windows.Schedule.OfficeColorScheme.Custom
        Me.Schedule1.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Schedule1.OfficeScrollBarStyle = Janus.Windows.Schedule.OfficeScrollBarStyle.System
        Me.Schedule1.OwnerDrawnArea = Janus.Windows.Schedule.OwnerDrawnArea.All
        Me.Schedule1.RowHeight = 20
        Me.Schedule1.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Schedule1.ShowAllDayAreaScrollBar = Janus.Windows.Schedule.TriState.[False]
        Me.Schedule1.ShowFindAppointmentButtons = False
        Me.Schedule1.ShowMinutesInTimeNavigator = True
        Me.Schedule1.ShowTimeAsClocks = False
        Me.Schedule1.ShowTimeHintOnAppointments = Janus.Windows.Schedule.TimeHintOnAppointments.Start
        Me.Schedule1.ShowWeekHeaders = Janus.Windows.Schedule.TriState.[True]
        Me.Schedule1.Size = New System.Drawing.Size(925, 739)
        Me.Schedule1.TabIndex = 9
        Me.Schedule1.VerticalScrollBar = Janus.Windows.Schedule.VerticalScrollBar.System
        Me.Schedule1.View = Janus.Windows.Schedule.ScheduleView.WorkWeek
        Me.Schedule1.ViewNavigationMode = Janus.Windows.Schedule.TriState.[False]
        Me.Schedule1.VisualStyle = Janus.Windows.Schedule.VisualStyle.Office2003
        '
        'usrSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Schedule1)
        Me.Name = "usrSchedule"
        Me.Size = New System.Drawing.Size(925, 739)
        CType(Me.Schedule1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
