Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UsrViewCalendar))
        Me.uiBtnWorkWeek.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnWorkWeek.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnWorkWeek.Location = New System.Drawing.Point(69, 0)
        Me.uiBtnWorkWeek.Name = "uiBtnWorkWeek"
        Me.uiBtnWorkWeek.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.uiBtnWorkWeek.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiBtnWorkWeek.Size = New System.Drawing.Size(37, 21)
        Me.uiBtnWorkWeek.TabIndex = 2
        Me.uiBtnWorkWeek.Text = "Week"
        Me.uiBtnWorkWeek.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        Me.uiBtnWeek.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnWeek.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnWeek.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnWeek.Location = New System.Drawing.Point(31, 0)
        Me.uiBtnWeek.Name = "uiBtnWeek"
        Me.uiBtnWeek.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.uiBtnWeek.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiBtnWeek.Size = New System.Drawing.Size(40, 21)
        Me.uiBtnWeek.TabIndex = 1
        Me.uiBtnWeek.Text = "Work"
        Me.uiBtnWeek.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        Me.uiBtnDay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnDay.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnDay.Location = New System.Drawing.Point(0, 0)
        Me.uiBtnDay.Name = "uiBtnDay"
        Me.uiBtnDay.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.uiBtnDay.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiBtnDay.Size = New System.Drawing.Size(32, 21)
        Me.uiBtnDay.TabIndex = 0
        Me.uiBtnDay.Text = "Day"
        Me.uiBtnDay.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.UiCboMonth)
        Me.Panel1.Controls.Add(Me.UiCboYear)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(339, 20)
        Me.Panel1.TabIndex = 9
        Me.UiCboMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UiCboMonth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UiCboMonth.Items.AddRange(New Object() {"2001", "2002", "2003", "2004", "2005", "2006", "2007", "2008", "2009"})
        Me.UiCboMonth.Location = New System.Drawing.Point(0, 0)
        Me.UiCboMonth.Name = "UiCboMonth"
        Me.UiCboMonth.Size = New System.Drawing.Size(106, 21)
        Me.UiCboMonth.TabIndex = 23
        Me.UiCboYear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiCboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UiCboYear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UiCboYear.Items.AddRange(New Object() {"2001", "2002", "2003", "2004", "2005", "2006", "2007", "2008", "2009"})
        Me.UiCboYear.Location = New System.Drawing.Point(105, 0)
        Me.UiCboYear.Name = "UiCboYear"
        Me.UiCboYear.Size = New System.Drawing.Size(232, 21)
        Me.UiCboYear.TabIndex = 22
        Me.UiPanelGroup3.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Normal
        Me.UiPanelGroup3.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.Outlook
        Me.UiPanelGroup3.ImageKey = "TaskListPlus16.bmp"
        Me.UiPanelGroup3.Location = New System.Drawing.Point(4, 217)
        Me.UiPanelGroup3.Name = "UiPanelGroup3"
        Me.UiPanelGroup3.SelectedPanel = Me.uiPanelDayView
        Me.UiPanelGroup3.Size = New System.Drawing.Size(341, 381)
        Me.UiPanelGroup3.SplitterSize = 4
        Me.UiPanelGroup3.TabIndex = 1
        Me.UiPanelGroup3.Visible = False
        Me.uiPanelGridExTasks.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Complex
        Me.uiPanelGridExTasks.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelGridExTasks.FloatingLocation = New System.Drawing.Point(799, 460)
        Me.uiPanelGridExTasks.ImageKey = "TaskListPlus16.bmp"
        Me.uiPanelGridExTasks.InnerContainer = Me.uiPanelGridExTasksContainer
        Me.uiPanelGridExTasks.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelGridExTasks.Name = "uiPanelGridExTasks"
        Me.uiPanelGridExTasks.Size = New System.Drawing.Size(341, 360)
        Me.uiPanelGridExTasks.TabIndex = 4
        Me.uiPanelGridExTasks.Text = "TaskList"
        Me.uiPanelGridExTasks.TextAlignment = Janus.Windows.UI.Dock.PanelTextAlignment.Near
        Me.uiPanelGridExTasksContainer.Location = New System.Drawing.Point(1, 24)
        Me.uiPanelGridExTasksContainer.Name = "uiPanelGridExTasksContainer"
        Me.uiPanelGridExTasksContainer.Size = New System.Drawing.Size(339, 336)
        Me.uiPanelGridExTasksContainer.TabIndex = 0
        Me.uiPanelPowerNotes.BorderCaption = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelPowerNotes.BorderPanel = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelPowerNotes.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Complex
        Me.uiPanelPowerNotes.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelPowerNotes.FloatingLocation = New System.Drawing.Point(750, 612)
        Me.uiPanelPowerNotes.ImageKey = "new.bmp"
        Me.uiPanelPowerNotes.InnerContainer = Me.uiPanelPowerNotesContainer
        Me.uiPanelPowerNotes.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelPowerNotes.Name = "uiPanelPowerNotes"
        Me.uiPanelPowerNotes.Size = New System.Drawing.Size(341, 360)
        Me.uiPanelPowerNotes.TabIndex = 4
        Me.uiPanelPowerNotes.Text = "Notes"
        Me.uiPanelPowerNotes.TextAlignment = Janus.Windows.UI.Dock.PanelTextAlignment.Near
        Me.uiPanelPowerNotesContainer.Location = New System.Drawing.Point(1, 24)
        Me.uiPanelPowerNotesContainer.Name = "uiPanelPowerNotesContainer"
        Me.uiPanelPowerNotesContainer.Size = New System.Drawing.Size(339, 336)
        Me.uiPanelPowerNotesContainer.TabIndex = 0
        Me.uiPanelDayView.BorderCaption = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelDayView.BorderPanel = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelDayView.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelDayView.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelDayView.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelDayView.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Complex
        Me.uiPanelDayView.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelDayView.ImageKey = "DayView.bmp"
        Me.uiPanelDayView.InnerContainer = Me.uiPanelDayViewContainer
        Me.uiPanelDayView.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelDayView.Name = "uiPanelDayView"
        Me.uiPanelDayView.Size = New System.Drawing.Size(341, 360)
        Me.uiPanelDayView.TabIndex = 4
        Me.uiPanelDayView.Text = "DayView"
        Me.uiPanelDayViewContainer.Location = New System.Drawing.Point(1, 24)
        Me.uiPanelDayViewContainer.Name = "uiPanelDayViewContainer"
        Me.uiPanelDayViewContainer.Size = New System.Drawing.Size(339, 336)
        Me.uiPanelDayViewContainer.TabIndex = 0
        Me.uiPanelTimeLine.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelTimeLine.BorderCaption = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelTimeLine.BorderPanel = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelTimeLine.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelTimeLine.Closed = True
        Me.uiPanelTimeLine.FloatingLocation = New System.Drawing.Point(439, 369)
        Me.uiPanelTimeLine.InnerContainer = Me.uiPanelTimeLineContainer
        Me.uiPanelTimeLine.Location = New System.Drawing.Point(0, 337)
        Me.uiPanelTimeLine.Name = "uiPanelTimeLine"
        Me.uiPanelTimeLine.Size = New System.Drawing.Size(800, 154)
        Me.uiPanelTimeLine.TabIndex = 4
        Me.uiPanelTimeLine.Text = "Panel TimeLine"
        Me.uiPanelTimeLineContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelTimeLineContainer.Name = "uiPanelTimeLineContainer"
        Me.uiPanelTimeLineContainer.Size = New System.Drawing.Size(800, 154)
        Me.uiPanelTimeLineContainer.TabIndex = 0
        Me.uiPanelSchedule.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelSchedule.AllowResize = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelSchedule.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelSchedule.BorderPanel = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelSchedule.BorderPanelColor = System.Drawing.Color.Gray
        Me.uiPanelSchedule.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelSchedule.FloatingLocation = New System.Drawing.Point(293, 247)
        Me.uiPanelSchedule.InnerContainer = Me.uiPanelScheduleContainer
        Me.uiPanelSchedule.Location = New System.Drawing.Point(0, 28)
        Me.uiPanelSchedule.Name = "uiPanelSchedule"
        Me.uiPanelSchedule.Size = New System.Drawing.Size(560, 598)
        Me.uiPanelSchedule.TabIndex = 4
        Me.uiPanelSchedule.Text = "Panel Schedule"
        Me.uiPanelScheduleContainer.Location = New System.Drawing.Point(1, 1)
        Me.uiPanelScheduleContainer.Name = "uiPanelScheduleContainer"
        Me.uiPanelScheduleContainer.Size = New System.Drawing.Size(558, 596)
        Me.uiPanelScheduleContainer.TabIndex = 0
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
        Me.imgMenu.Images.SetKeyName(0, "new.bmp")
        Me.imgMenu.Images.SetKeyName(1, "edit.bmp")
        Me.imgMenu.Images.SetKeyName(2, "")
        Me.imgMenu.Images.SetKeyName(3, "")
        Me.imgMenu.Images.SetKeyName(4, "ACT_Print.bmp")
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
        Me.imgMenu.Images.SetKeyName(36, "ACT_Document.bmp")
        Me.imgMenu.Images.SetKeyName(37, "")
        Me.imgMenu.Images.SetKeyName(38, "Delete.bmp")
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
        Me.imgMenu.Images.SetKeyName(53, "Act.UI.ICalendarViewDaily.ico")
        Me.imgMenu.Images.SetKeyName(54, "")
        Me.imgMenu.Images.SetKeyName(55, "")
        Me.imgMenu.Images.SetKeyName(56, "")
        Me.imgMenu.Images.SetKeyName(57, "SetDateColor.bmp")
        Me.imgMenu.Images.SetKeyName(58, "")
        Me.imgMenu.Images.SetKeyName(59, "")
        Me.imgMenu.Images.SetKeyName(60, "")
        Me.imgMenu.Images.SetKeyName(61, "")
        Me.imgMenu.Images.SetKeyName(62, "ACT_Customize_columns.bmp")
        Me.imgMenu.Images.SetKeyName(63, "")
        Me.imgMenu.Images.SetKeyName(64, "")
        Me.imgMenu.Images.SetKeyName(65, "")
        Me.imgMenu.Images.SetKeyName(66, "Clear_activity.bmp")
        Me.imgMenu.Images.SetKeyName(67, "")
        Me.imgMenu.Images.SetKeyName(68, "ACT_Layouts_Customize.bmp")
        Me.imgMenu.Images.SetKeyName(69, "")
        Me.imgMenu.Images.SetKeyName(70, "")
        Me.imgMenu.Images.SetKeyName(71, "ACT_Apply_color.bmp")
        Me.imgMenu.Images.SetKeyName(72, "ACT_ExportExcel.bmp")
        Me.imgMenu.Images.SetKeyName(73, "")
        Me.imgMenu.Images.SetKeyName(74, "ACT_Refresh.bmp")
        Me.imgMenu.Images.SetKeyName(75, "ACT_Sort_Descending.bmp")
        Me.imgMenu.Images.SetKeyName(76, "")
        Me.imgMenu.Images.SetKeyName(77, "")
        Me.imgMenu.Images.SetKeyName(78, "")
        Me.imgMenu.Images.SetKeyName(79, "")
        Me.imgMenu.Images.SetKeyName(80, "PlusSign.bmp")
        Me.imgMenu.Images.SetKeyName(81, "MinusSign.bmp")
        Me.imgMenu.Images.SetKeyName(82, "")
        Me.imgMenu.Images.SetKeyName(83, "")
        Me.imgMenu.Images.SetKeyName(84, "ACT_EditModeOFF.bmp")
        Me.imgMenu.Images.SetKeyName(85, "")
        Me.imgMenu.Images.SetKeyName(86, "ACT_EditModeOFF.bmp")
        Me.imgMenu.Images.SetKeyName(87, "")
        Me.imgMenu.Images.SetKeyName(88, "")
        Me.imgMenu.Images.SetKeyName(89, "")
        Me.imgMenu.Images.SetKeyName(90, "")
        Me.imgMenu.Images.SetKeyName(91, "")
        Me.imgMenu.Images.SetKeyName(92, "")
        Me.imgMenu.Images.SetKeyName(93, "ACT_Filter.bmp")
        Me.imgMenu.Images.SetKeyName(94, "ACT_Sort_Ascending.bmp")
        Me.imgMenu.Images.SetKeyName(95, "ACT_Sort_Descending.bmp")
        Me.imgMenu.Images.SetKeyName(96, "")
        Me.imgMenu.Images.SetKeyName(97, "")
        Me.imgMenu.Images.SetKeyName(98, "")
        Me.imgMenu.Images.SetKeyName(99, "")
        Me.imgMenu.Images.SetKeyName(100, "ColumnsAppointments.bmp")
        Me.imgMenu.Images.SetKeyName(101, "")
        Me.imgMenu.Images.SetKeyName(102, "")
        Me.imgMenu.Images.SetKeyName(103, "")
        Me.imgMenu.Images.SetKeyName(104, "")
        Me.imgMenu.Images.SetKeyName(105, "")
        Me.imgMenu.Images.SetKeyName(106, "")
        Me.imgMenu.Images.SetKeyName(107, "")
        Me.imgMenu.Images.SetKeyName(108, "")
        Me.imgMenu.Images.SetKeyName(109, "OpportunityLookupContact16_Reveresed.bmp")
        Me.imgMenu.Images.SetKeyName(110, "ACT_querySave.bmp")
        Me.imgMenu.Images.SetKeyName(111, "ACT_AdvancedQuery.bmp")
        Me.imgMenu.Images.SetKeyName(112, "ACT_Options.bmp")
        Me.imgMenu.Images.SetKeyName(113, "PDF.bmp")
        Me.imgMenu.Images.SetKeyName(114, "Help_INteractive.bmp")
        Me.imgMenu.Images.SetKeyName(115, "Schedule.bmp")
        Me.imgMenu.Images.SetKeyName(116, "Mapit.ico")
        Me.imgMenu.Images.SetKeyName(117, "Act.UI.ITaskView.ico")
        Me.imgMenu.Images.SetKeyName(118, "Appointment_InvitationGreenCircle.bmp")
        Me.imgMenu.Images.SetKeyName(119, "General.bmp")
        Me.imgMenu.Images.SetKeyName(120, "appointmentText.bmp")
        Me.imgMenu.Images.SetKeyName(121, "TimeLine.bmp")
        Me.UiCommandManager1.BottomRebar = Me.BottomRebar1
        Me.UiCommandManager1.CommandBars.AddRange(New Janus.Windows.UI.CommandBars.UICommandBar() {Me.uicalendarToolbar})
        Me.UiCommandManager1.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuColor, Me.mnuColorCurrent, Me.mnuColorRules, Me.REFRESHTASKS, Me.PRINT, Me.Export, Me.FILTER, Me.FILTEROFF, Me.TASKRULES, Me.OPTIONS, Me.HELP, Me.ABOUT, Me.mnuZoomIn, Me.mnuZoomOut, Me.EXPORT2EXCEL, Me.EXPORT2EXCELCOLOR, Me.EXPORT2OTHER, Me.RESETPANELS, Me.ACT_Reschedule, Me.mnuViewDetails, Me.ACT_Send_activity_email, Me.mnuClear, Me.ACT_Erase_Multiple_Activities, Me.ACT_Goto_contact, Me.ACT_Create_lookup, Me.ACT_Filter_Task_list, Me.ACT_Customize_columns, Me.ACT_Print_task_list, Me.ACT_ReAssignUser, Me.ACT_Help, Me.Reschedule_Calendar, Me.mnuACT_ExportTo, Me.mnuViewToolbar, Me.mnuViewFilterPanel, Me.mnuSelectAll, Me.mnuSelectNone, Me.mnuSelectMultiple, Me.mnuSelectorRefresh, Me.mnuChange, Me.mnuChangePriority, Me.mnuChangeType, Me.mnuChangeRegarding, Me.mnuFilter, Me.mnuSortDescending, Me.mnuSortAscending, Me.mnuColumnsBestFit, Me.mnuColumnsBestFitAll, Me.mnuColumnsAutoFit, Me.mnuColumnsFrozen, Me.mnuColumnEditDetails, Me.mnuACT_Create_lookupReveresed, Me.mnuColumnsAddNew, Me.mnuDocuments, Me.mnuModes, Me.mnuQuery, Me.mnuQueryNew, Me.mnuQuerySave, Me.mnuQueryFilterRow, Me.mnuQueryManage, Me.mnuQueryClear, Me.mnuColumns, Me.mnuColumnSetNew, Me.mnuColumnSetSave, Me.mnuColumnsCustomize, Me.mnuColumnSetManager, Me.mnuSettings, Me.mnuOptionsAppointments, Me.mnuHelp, Me.mnuHelpInteractive, Me.mnuHelpPDF, Me.mnuHelpForum, Me.mnuAbout, Me.mnuEdit, Me.mnuDelete, Me.mnuAttachto, Me.mnuAttachToContact, Me.mnuAttachToCompanies, Me.mnuAttachToGroups, Me.mnuAttachToProject, Me.mnuAttachtoUnattach, Me.mnuOpenParent, Me.mnuMakeUniqColumns, Me.mnuMakeSingleColumn, Me.mnuActivityManager, Me.mnuNew, Me.mnuNewActivity, Me.mnuPrint, Me.mnuResourceSetBuilder, Me.mnuViewMode, Me.mnuOpenActivity, Me.mnuOpenStatus, Me.mnuOpenSeries, Me.mnuHidePanels, Me.mnuMapIt, Me.mnuSendEmails, Me.mnuManageTeams, Me.mnuUsersShowteams, Me.mnuSelectTeams, Me.mnuSelectResourceSet, Me.mnuACT_Schedule_Series, Me.mnuSetDayColor})
        Me.UiCommandManager1.ContainerControl = Me
        Me.UiCommandManager1.ContextMenus.AddRange(New Janus.Windows.UI.CommandBars.UIContextMenu() {Me.UiContextMenuScheddule, Me.ContextMenuFilterPanels, Me.UiContextMenu3})
        Me.UiCommandManager1.Id = New System.Guid("9f4dfe19-9a69-480e-b514-32471261ac1e")
        Me.UiCommandManager1.ImageList = Me.imgMenu
        Me.UiCommandManager1.LeftRebar = Me.LeftRebar1
        Me.UiCommandManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.UiCommandManager1.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.UiCommandManager1.RightRebar = Me.RightRebar1
        Me.UiCommandManager1.TopRebar = Me.TopRebar1
        Me.UiCommandManager1.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        Me.BottomRebar1.CommandManager = Me.UiCommandManager1
        Me.BottomRebar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomRebar1.Location = New System.Drawing.Point(0, 0)
        Me.BottomRebar1.Name = "BottomRebar1"
        Me.BottomRebar1.Size = New System.Drawing.Size(0, 0)
        Me.uicalendarToolbar.AllowClose = Janus.Windows.UI.InheritableBoolean.False
        Me.uicalendarToolbar.AllowCustomize = Janus.Windows.UI.InheritableBoolean.False
        Me.uicalendarToolbar.CommandManager = Me.UiCommandManager1
        Me.uicalendarToolbar.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuNew1, Me.mnuEdit3, Me.ACT_Clear_multiple_activities3, Me.mnuDelete3, Me.Separator39, Me.mnuColor2, Me.Separator40, Me.mnuDocuments3, Me.Separator41, Me.mnuQuery3, Me.Separator42, Me.mnuColumns3, Me.mnuViewMode1, Me.Separator43, Me.EXPAND4, Me.COLLAPSE4, Me.Separator44, Me.mnuOptions3, Me.Separator45, Me.REFRESHTASKS3, Me.Separator46, Me.EXPORT2EXCEL5, Me.PRINT3, Me.Separator47, Me.mnuHelp3})
        Me.uicalendarToolbar.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uicalendarToolbar.FullRow = True
        Me.uicalendarToolbar.Key = "uicalendarToolbar"
        Me.uicalendarToolbar.Location = New System.Drawing.Point(0, 0)
        Me.uicalendarToolbar.LockCommandBar = Janus.Windows.UI.InheritableBoolean.True
        Me.uicalendarToolbar.Name = "uicalendarToolbar"
        Me.uicalendarToolbar.RowIndex = 0
        Me.uicalendarToolbar.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.False
        Me.uicalendarToolbar.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.True
        Me.uicalendarToolbar.ShowToolTips = Janus.Windows.UI.InheritableBoolean.True
        Me.uicalendarToolbar.Size = New System.Drawing.Size(905, 28)
        Me.uicalendarToolbar.Text = "uiTaskListToolbar"
        Me.uicalendarToolbar.Wrappable = Janus.Windows.UI.InheritableBoolean.False
        Me.mnuNew1.Key = "mnuNew"
        Me.mnuNew1.Name = "mnuNew1"
        Me.mnuNew1.ToolTipText = "Add a new activity"
        Me.mnuEdit3.Key = "mnuEdit"
        Me.mnuEdit3.Name = "mnuEdit3"
        Me.mnuEdit3.ToolTipText = "Edit the selected activity"
        Me.ACT_Clear_multiple_activities3.Key = "mnuClear"
        Me.ACT_Clear_multiple_activities3.Name = "ACT_Clear_multiple_activities3"
        Me.ACT_Clear_multiple_activities3.ToolTipText = "Clear selected Activitie(s)"
        Me.mnuDelete3.Key = "mnuDelete"
        Me.mnuDelete3.Name = "mnuDelete3"
        Me.mnuDelete3.ToolTipText = "Delete selected Activitie(s)"
        Me.Separator39.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator39.Key = "Separator"
        Me.Separator39.Name = "Separator39"
        Me.mnuColor2.Key = "mnuColor"
        Me.mnuColor2.Name = "mnuColor2"
        Me.mnuColor2.ToolTipText = "Apply color"
        Me.Separator40.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator40.Key = "Separator"
        Me.Separator40.Name = "Separator40"
        Me.mnuDocuments3.Key = "mnuDocuments"
        Me.mnuDocuments3.Name = "mnuDocuments3"
        Me.mnuDocuments3.ToolTipText = "Documents and templates"
        Me.Separator41.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator41.Key = "Separator"
        Me.Separator41.Name = "Separator41"
        Me.mnuQuery3.Key = "mnuQuery"
        Me.mnuQuery3.Name = "mnuQuery3"
        Me.mnuQuery3.ToolTipText = "Create a filter..."
        Me.Separator42.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator42.Key = "Separator"
        Me.Separator42.Name = "Separator42"
        Me.mnuColumns3.Key = "mnuColumns"
        Me.mnuColumns3.Name = "mnuColumns3"
        Me.mnuColumns3.ToolTipText = "Design columns"
        Me.mnuViewMode1.Key = "mnuViewMode"
        Me.mnuViewMode1.Name = "mnuViewMode1"
        Me.mnuViewMode1.ToolTipText = "Toggle Schedule and Timeline views"
        Me.Separator43.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator43.Key = "Separator"
        Me.Separator43.Name = "Separator43"
        Me.EXPAND4.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.EXPAND4.Key = "mnuZoomIn"
        Me.EXPAND4.Name = "EXPAND4"
        Me.EXPAND4.Text = "Expand"
        Me.COLLAPSE4.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.COLLAPSE4.Key = "mnuZoomOut"
        Me.COLLAPSE4.Name = "COLLAPSE4"
        Me.COLLAPSE4.Text = "Collapse"
        Me.Separator44.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator44.Key = "Separator"
        Me.Separator44.Name = "Separator44"
        Me.mnuOptions3.Key = "mnuSettings"
        Me.mnuOptions3.Name = "mnuOptions3"
        Me.mnuOptions3.ToolTipText = "Open the options form"
        Me.Separator45.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator45.Key = "Separator"
        Me.Separator45.Name = "Separator45"
        Me.REFRESHTASKS3.Key = "REFRESHTASKS"
        Me.REFRESHTASKS3.Name = "REFRESHTASKS3"
        Me.REFRESHTASKS3.ToolTipText = "Refresh the schedule"
        Me.Separator46.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator46.Key = "Separator"
        Me.Separator46.Name = "Separator46"
        Me.EXPORT2EXCEL5.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL5.Name = "EXPORT2EXCEL5"
        Me.EXPORT2EXCEL5.Text = "Excel"
        Me.PRINT3.Key = "PRINT"
        Me.PRINT3.Name = "PRINT3"
        Me.PRINT3.Text = "Print"
        Me.PRINT3.ToolTipText = "Print Calendar"
        Me.Separator47.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator47.Key = "Separator"
        Me.Separator47.Name = "Separator47"
        Me.mnuHelp3.CommandStyle = Janus.Windows.UI.CommandBars.CommandStyle.Image
        Me.mnuHelp3.Key = "mnuHelp"
        Me.mnuHelp3.Name = "mnuHelp3"
        Me.mnuColor.ImageIndex = 71
        Me.mnuColor.Key = "mnuColor"
        Me.mnuColor.Name = "mnuColor"
        Me.mnuColor.Text = "Color"
        Me.mnuColorCurrent.CommandType = Janus.Windows.UI.CommandBars.CommandType.ColorPickerCommand
        Me.mnuColorCurrent.ControlValue = CType(System.Drawing.Color.Black, Object)
        Me.mnuColorCurrent.ImageIndex = 71
        Me.mnuColorCurrent.IsEditableControl = Janus.Windows.UI.InheritableBoolean.False
        Me.mnuColorCurrent.Key = "mnuColorCurrent"
        Me.mnuColorCurrent.Name = "mnuColorCurrent"
        Me.mnuColorCurrent.Text = "Current Appointment"
        Me.mnuColorCurrent.ToolTipText = "Apply Color"
        Me.mnuColorRules.ImageIndex = 87
        Me.mnuColorRules.Key = "mnuColorRules"
        Me.mnuColorRules.Name = "mnuColorRules"
        Me.mnuColorRules.Text = "Color Rules"
        Me.mnuColorRules.ToolTipText = "Design Color Rules..."
        Me.REFRESHTASKS.ImageIndex = 74
        Me.REFRESHTASKS.Key = "REFRESHTASKS"
        Me.REFRESHTASKS.Name = "REFRESHTASKS"
        Me.REFRESHTASKS.Text = "Refresh"
        Me.REFRESHTASKS.ToolTipText = "Refresh"
        Me.PRINT.ImageIndex = 4
        Me.PRINT.Key = "PRINT"
        Me.PRINT.Name = "PRINT"
        Me.PRINT.Text = "Print..."
        Me.PRINT.ToolTipText = "Print List"
        Me.Export.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.EXPORT2EXCEL3, Me.EXPORT2EXCELCOLOR1, Me.Separator19, Me.EXPORT2OTHER1})
        Me.Export.Key = "Export"
        Me.Export.Name = "Export"
        Me.Export.Text = "Export"
        Me.Export.ToolTipText = "Export"
        Me.EXPORT2EXCEL3.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL3.Name = "EXPORT2EXCEL3"
        Me.EXPORT2EXCELCOLOR1.Key = "EXPORT2EXCELCOLOR"
        Me.EXPORT2EXCELCOLOR1.Name = "EXPORT2EXCELCOLOR1"
        Me.Separator19.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator19.Key = "Separator"
        Me.Separator19.Name = "Separator19"
        Me.EXPORT2OTHER1.Key = "EXPORT2OTHER"
        Me.EXPORT2OTHER1.Name = "EXPORT2OTHER1"
        Me.FILTER.Key = "FILTER"
        Me.FILTER.Name = "FILTER"
        Me.FILTER.Text = "Filter..."
        Me.FILTER.ToolTipText = "Filter"
        Me.FILTEROFF.Key = "FILTEROFF"
        Me.FILTEROFF.Name = "FILTEROFF"
        Me.FILTEROFF.Text = "Filter Off"
        Me.FILTEROFF.ToolTipText = "Turn Filter Off"
        Me.TASKRULES.ImageIndex = 56
        Me.TASKRULES.Key = "TASKRULES"
        Me.TASKRULES.Name = "TASKRULES"
        Me.TASKRULES.Text = "Task Rules..."
        Me.TASKRULES.ToolTipText = "Task Rules"
        Me.OPTIONS.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.Separator20, Me.Separator21, Me.Separator22, Me.mnuACT_ExportTo1, Me.EXPORT2EXCEL4})
        Me.OPTIONS.Key = "OPTIONS"
        Me.OPTIONS.Name = "OPTIONS"
        Me.OPTIONS.Text = "Grid Options..."
        Me.OPTIONS.ToolTipText = "Options"
        Me.Separator20.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator20.Key = "Separator"
        Me.Separator20.Name = "Separator20"
        Me.Separator21.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator21.Key = "Separator"
        Me.Separator21.Name = "Separator21"
        Me.Separator22.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator22.Key = "Separator"
        Me.Separator22.Name = "Separator22"
        Me.mnuACT_ExportTo1.Key = "mnuACT_ExportTo"
        Me.mnuACT_ExportTo1.Name = "mnuACT_ExportTo1"
        Me.EXPORT2EXCEL4.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL4.Name = "EXPORT2EXCEL4"
        Me.HELP.ImageIndex = 21
        Me.HELP.Key = "HELP"
        Me.HELP.Name = "HELP"
        Me.HELP.Text = "Open Help..."
        Me.HELP.ToolTipText = "Open Help"
        Me.ABOUT.ImageIndex = 82
        Me.ABOUT.Key = "ABOUT"
        Me.ABOUT.Name = "ABOUT"
        Me.ABOUT.Text = "About..."
        Me.ABOUT.ToolTipText = "Open About"
        Me.mnuZoomIn.ImageIndex = 80
        Me.mnuZoomIn.Key = "mnuZoomIn"
        Me.mnuZoomIn.Name = "mnuZoomIn"
        Me.mnuZoomIn.Text = "Zoom In"
        Me.mnuZoomIn.ToolTipText = "Zoom In"
        Me.mnuZoomOut.ImageIndex = 81
        Me.mnuZoomOut.Key = "mnuZoomOut"
        Me.mnuZoomOut.Name = "mnuZoomOut"
        Me.mnuZoomOut.Text = "Zoom Out"
        Me.mnuZoomOut.ToolTipText = "Zoom Out"
        Me.EXPORT2EXCEL.ImageIndex = 72
        Me.EXPORT2EXCEL.Key = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL.Name = "EXPORT2EXCEL"
        Me.EXPORT2EXCEL.Text = "To Excel"
        Me.EXPORT2EXCEL.ToolTipText = "Export to Excel"
        Me.EXPORT2EXCELCOLOR.ImageIndex = 73
        Me.EXPORT2EXCELCOLOR.Key = "EXPORT2EXCELCOLOR"
        Me.EXPORT2EXCELCOLOR.Name = "EXPORT2EXCELCOLOR"
        Me.EXPORT2EXCELCOLOR.Text = "To Excel with Color"
        Me.EXPORT2EXCELCOLOR.ToolTipText = "Export to Excel with Color"
        Me.EXPORT2OTHER.Key = "EXPORT2OTHER"
        Me.EXPORT2OTHER.Name = "EXPORT2OTHER"
        Me.EXPORT2OTHER.Text = "Select Format"
        Me.EXPORT2OTHER.ToolTipText = "Export to other"
        Me.RESETPANELS.Key = "RESETPANELS"
        Me.RESETPANELS.Name = "RESETPANELS"
        Me.RESETPANELS.Text = "Reset Panels"
        Me.RESETPANELS.ToolTipText = "Reset the Panels"
        Me.ACT_Reschedule.ImageIndex = 69
        Me.ACT_Reschedule.Key = "ACT_Reschedule"
        Me.ACT_Reschedule.Name = "ACT_Reschedule"
        Me.ACT_Reschedule.Text = "Reschedule Activity..."
        Me.ACT_Reschedule.ToolTipText = "Reschedule Activities"
        Me.mnuViewDetails.Key = "ACT_ViewDetails"
        Me.mnuViewDetails.Name = "mnuViewDetails"
        Me.mnuViewDetails.Text = "View Details..."
        Me.mnuViewDetails.ToolTipText = "View Activity Details"
        Me.ACT_Send_activity_email.Key = "ACT_Send_activity_email"
        Me.ACT_Send_activity_email.Name = "ACT_Send_activity_email"
        Me.ACT_Send_activity_email.Text = "Send Activity E-mail..."
        Me.ACT_Send_activity_email.ToolTipText = "Send Activity E-mail"
        Me.mnuClear.ImageIndex = 66
        Me.mnuClear.Key = "mnuClear"
        Me.mnuClear.Name = "mnuClear"
        Me.mnuClear.Text = "Clear"
        Me.mnuClear.ToolTipText = "Clear Activities..."
        Me.ACT_Erase_Multiple_Activities.Key = "ACT_Erase_Multiple_Activities"
        Me.ACT_Erase_Multiple_Activities.Name = "ACT_Erase_Multiple_Activities"
        Me.ACT_Erase_Multiple_Activities.Text = "Erase Multiple Activities"
        Me.ACT_Erase_Multiple_Activities.ToolTipText = "Erase Multiple Activities"
        Me.ACT_Goto_contact.Key = "ACT_Goto_contact"
        Me.ACT_Goto_contact.Name = "ACT_Goto_contact"
        Me.ACT_Goto_contact.Text = "Go To Contact"
        Me.ACT_Goto_contact.ToolTipText = "Go To Contact"
        Me.ACT_Create_lookup.ImageIndex = 67
        Me.ACT_Create_lookup.Key = "ACT_Create_lookup"
        Me.ACT_Create_lookup.Name = "ACT_Create_lookup"
        Me.ACT_Create_lookup.Text = "Create Lookup"
        Me.ACT_Create_lookup.ToolTipText = "Create Lookup"
        Me.ACT_Filter_Task_list.Key = "ACT_Filter_Task_list"
        Me.ACT_Filter_Task_list.Name = "ACT_Filter_Task_list"
        Me.ACT_Filter_Task_list.Text = "Filter Task List..."
        Me.ACT_Filter_Task_list.ToolTipText = "Filter Task List..."
        Me.ACT_Customize_columns.ImageIndex = 68
        Me.ACT_Customize_columns.Key = "ACT_Customize_columns"
        Me.ACT_Customize_columns.Name = "ACT_Customize_columns"
        Me.ACT_Customize_columns.Text = "Customize Columns..."
        Me.ACT_Customize_columns.ToolTipText = "Customize Columns..."
        Me.ACT_Print_task_list.ImageIndex = 4
        Me.ACT_Print_task_list.Key = "ACT_Print_task_list"
        Me.ACT_Print_task_list.Name = "ACT_Print_task_list"
        Me.ACT_Print_task_list.Text = "Print Task List..."
        Me.ACT_Print_task_list.ToolTipText = "Print Task List..."
        Me.ACT_ReAssignUser.ImageIndex = 70
        Me.ACT_ReAssignUser.Key = "ACT_ReAssignUser"
        Me.ACT_ReAssignUser.Name = "ACT_ReAssignUser"
        Me.ACT_ReAssignUser.Text = "Reassign Users..."
        Me.ACT_ReAssignUser.ToolTipText = "Reassign Users..."
        Me.ACT_Help.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.HELP1, Me.RESETPANELS1, Me.Separator23, Me.ABOUT1})
        Me.ACT_Help.ImageIndex = 21
        Me.ACT_Help.Key = "ACT_Help"
        Me.ACT_Help.Name = "ACT_Help"
        Me.ACT_Help.Text = "Help for Task List Plus"
        Me.ACT_Help.ToolTipText = "Help for Task List Plus"
        Me.HELP1.Key = "HELP"
        Me.HELP1.Name = "HELP1"
        Me.RESETPANELS1.Key = "RESETPANELS"
        Me.RESETPANELS1.Name = "RESETPANELS1"
        Me.Separator23.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator23.Key = "Separator"
        Me.Separator23.Name = "Separator23"
        Me.ABOUT1.Key = "ABOUT"
        Me.ABOUT1.Name = "ABOUT1"
        Me.Reschedule_Calendar.CommandType = Janus.Windows.UI.CommandBars.CommandType.ComboBoxCommand
        Me.Reschedule_Calendar.Key = "Reschedule_Calendar"
        Me.Reschedule_Calendar.Name = "Reschedule_Calendar"
        Me.Reschedule_Calendar.Text = "Reschedule"
        Me.Reschedule_Calendar.ToolTipText = "Reschedule"
        Me.mnuACT_ExportTo.ImageIndex = 88
        Me.mnuACT_ExportTo.Key = "mnuACT_ExportTo"
        Me.mnuACT_ExportTo.Name = "mnuACT_ExportTo"
        Me.mnuACT_ExportTo.Text = "Export To..."
        Me.mnuACT_ExportTo.ToolTipText = "Export To..."
        Me.mnuViewToolbar.Key = "mnuViewToolbar"
        Me.mnuViewToolbar.Name = "mnuViewToolbar"
        Me.mnuViewToolbar.Text = "Hide Toolbar"
        Me.mnuViewFilterPanel.Key = "mnuViewFilterPanel"
        Me.mnuViewFilterPanel.Name = "mnuViewFilterPanel"
        Me.mnuViewFilterPanel.Text = "Hide Filters Panels"
        Me.mnuSelectAll.Key = "mnuSelectAll"
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.Text = "Select All"
        Me.mnuSelectNone.Key = "mnuSelectNone"
        Me.mnuSelectNone.Name = "mnuSelectNone"
        Me.mnuSelectNone.Text = "Select None"
        Me.mnuSelectMultiple.Key = "mnuSelectMultiple"
        Me.mnuSelectMultiple.Name = "mnuSelectMultiple"
        Me.mnuSelectMultiple.Text = "Select Multiples..."
        Me.mnuSelectorRefresh.Key = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh.Name = "mnuSelectorRefresh"
        Me.mnuSelectorRefresh.Text = "Refresh"
        Me.mnuChange.Key = "mnuChange"
        Me.mnuChange.Name = "mnuChange"
        Me.mnuChange.Text = "Replace Fields..."
        Me.mnuChangePriority.Key = "mnuChangePriority"
        Me.mnuChangePriority.Name = "mnuChangePriority"
        Me.mnuChangePriority.Text = "Priority..."
        Me.mnuChangeType.Key = "mnuChangeType"
        Me.mnuChangeType.Name = "mnuChangeType"
        Me.mnuChangeType.Text = "Type..."
        Me.mnuChangeRegarding.Key = "mnuChangeRegarding"
        Me.mnuChangeRegarding.Name = "mnuChangeRegarding"
        Me.mnuChangeRegarding.Text = "Regarding..."
        Me.mnuFilter.ImageIndex = 93
        Me.mnuFilter.Key = "mnuFilter"
        Me.mnuFilter.Name = "mnuFilter"
        Me.mnuFilter.Text = "Filter"
        Me.mnuSortDescending.ImageIndex = 95
        Me.mnuSortDescending.Key = "mnuSortDescending"
        Me.mnuSortDescending.Name = "mnuSortDescending"
        Me.mnuSortDescending.Text = "Sort Descending"
        Me.mnuSortAscending.ImageIndex = 94
        Me.mnuSortAscending.Key = "mnuSortAscending"
        Me.mnuSortAscending.Name = "mnuSortAscending"
        Me.mnuSortAscending.Text = "Sort Ascending"
        Me.mnuColumnsBestFit.ImageIndex = 96
        Me.mnuColumnsBestFit.Key = "mnuColumnsBestFit"
        Me.mnuColumnsBestFit.Name = "mnuColumnsBestFit"
        Me.mnuColumnsBestFit.Text = "Best Fit"
        Me.mnuColumnsBestFitAll.ImageIndex = 97
        Me.mnuColumnsBestFitAll.Key = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll.Name = "mnuColumnsBestFitAll"
        Me.mnuColumnsBestFitAll.Text = "Best Fit All"
        Me.mnuColumnsAutoFit.ImageIndex = 98
        Me.mnuColumnsAutoFit.Key = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit.Name = "mnuColumnsAutoFit"
        Me.mnuColumnsAutoFit.Text = "Auto Fit (No SCroll)"
        Me.mnuColumnsFrozen.ImageIndex = 99
        Me.mnuColumnsFrozen.Key = "mnuColumnsFrozen"
        Me.mnuColumnsFrozen.Name = "mnuColumnsFrozen"
        Me.mnuColumnsFrozen.Text = "Freeze Column"
        Me.mnuColumnEditDetails.Key = "mnuColumnEditDetails"
        Me.mnuColumnEditDetails.Name = "mnuColumnEditDetails"
        Me.mnuColumnEditDetails.Text = "Edit Column"
        Me.mnuACT_Create_lookupReveresed.ImageIndex = 109
        Me.mnuACT_Create_lookupReveresed.Key = "mnuACT_Create_lookupReveresed"
        Me.mnuACT_Create_lookupReveresed.Name = "mnuACT_Create_lookupReveresed"
        Me.mnuACT_Create_lookupReveresed.Text = "Create Lookup Reversed"
        Me.mnuColumnsAddNew.Key = "mnuColumnsAddNew"
        Me.mnuColumnsAddNew.Name = "mnuColumnsAddNew"
        Me.mnuColumnsAddNew.Text = "Add Column..."
        Me.mnuDocuments.ImageIndex = 36
        Me.mnuDocuments.Key = "mnuDocuments"
        Me.mnuDocuments.Name = "mnuDocuments"
        Me.mnuDocuments.Text = "Documents"
        Me.mnuModes.ImageIndex = 83
        Me.mnuModes.Key = "mnuModes"
        Me.mnuModes.Name = "mnuModes"
        Me.mnuModes.Text = "Modes"
        Me.mnuQuery.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuQueryNew1, Me.mnuQuerySave1, Me.Separator27, Me.mnuQueryManage1, Me.mnuQueryClear1})
        Me.mnuQuery.ImageIndex = 93
        Me.mnuQuery.Key = "mnuQuery"
        Me.mnuQuery.Name = "mnuQuery"
        Me.mnuQuery.Text = "Filter"
        Me.mnuQueryNew1.Key = "mnuQueryNew"
        Me.mnuQueryNew1.Name = "mnuQueryNew1"
        Me.mnuQuerySave1.Key = "mnuQuerySave"
        Me.mnuQuerySave1.Name = "mnuQuerySave1"
        Me.Separator27.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator27.Key = "Separator"
        Me.Separator27.Name = "Separator27"
        Me.mnuQueryManage1.Key = "mnuQueryManage"
        Me.mnuQueryManage1.Name = "mnuQueryManage1"
        Me.mnuQueryClear1.Key = "mnuQueryClear"
        Me.mnuQueryClear1.Name = "mnuQueryClear1"
        Me.mnuQueryNew.Key = "mnuQueryNew"
        Me.mnuQueryNew.Name = "mnuQueryNew"
        Me.mnuQueryNew.Text = "New Filter..."
        Me.mnuQuerySave.ImageIndex = 110
        Me.mnuQuerySave.Key = "mnuQuerySave"
        Me.mnuQuerySave.Name = "mnuQuerySave"
        Me.mnuQuerySave.Text = "Save Filter..."
        Me.mnuQueryFilterRow.ImageIndex = 93
        Me.mnuQueryFilterRow.Key = "mnuQueryFilterRow"
        Me.mnuQueryFilterRow.Name = "mnuQueryFilterRow"
        Me.mnuQueryFilterRow.Text = "Filter Row"
        Me.mnuQueryManage.Key = "mnuQueryManage"
        Me.mnuQueryManage.Name = "mnuQueryManage"
        Me.mnuQueryManage.Text = "Manage Filters..."
        Me.mnuQueryClear.Key = "mnuQueryClear"
        Me.mnuQueryClear.Name = "mnuQueryClear"
        Me.mnuQueryClear.Text = "Clear Filter"
        Me.mnuColumns.ImageKey = "appointmentText.bmp"
        Me.mnuColumns.Key = "mnuColumns"
        Me.mnuColumns.Name = "mnuColumns"
        Me.mnuColumns.Text = "Fields"
        Me.mnuColumnSetNew.Key = "mnuColumnSetNew"
        Me.mnuColumnSetNew.Name = "mnuColumnSetNew"
        Me.mnuColumnSetNew.Text = "New Field Set .."
        Me.mnuColumnSetSave.ImageIndex = 110
        Me.mnuColumnSetSave.Key = "mnuColumnSetSave"
        Me.mnuColumnSetSave.Name = "mnuColumnSetSave"
        Me.mnuColumnSetSave.Text = "Save Field Set"
        Me.mnuColumnsCustomize.ImageIndex = 68
        Me.mnuColumnsCustomize.Key = "mnuColumnsCustomize"
        Me.mnuColumnsCustomize.Name = "mnuColumnsCustomize"
        Me.mnuColumnsCustomize.Text = "Customize Fields..."
        Me.mnuColumnSetManager.Key = "mnuColumnSetManager"
        Me.mnuColumnSetManager.Name = "mnuColumnSetManager"
        Me.mnuColumnSetManager.Text = "Manager Field Sets..."
        Me.mnuSettings.ImageKey = "General.bmp"
        Me.mnuSettings.Key = "mnuSettings"
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Text = "Settings"
        Me.mnuOptionsAppointments.ImageIndex = 112
        Me.mnuOptionsAppointments.Key = "mnuOptionsAppointments"
        Me.mnuOptionsAppointments.Name = "mnuOptionsAppointments"
        Me.mnuOptionsAppointments.Text = "Appointment Options"
        Me.mnuHelp.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuHelpInteractive1, Me.mnuHelpPDF1, Me.Separator34, Me.mnuHelpForum1, Me.Separator35, Me.mnuAbout1})
        Me.mnuHelp.ImageIndex = 114
        Me.mnuHelp.Key = "mnuHelp"
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "Help"
        Me.mnuHelpInteractive1.Key = "mnuHelpInteractive"
        Me.mnuHelpInteractive1.Name = "mnuHelpInteractive1"
        Me.mnuHelpPDF1.Key = "mnuHelpPDF"
        Me.mnuHelpPDF1.Name = "mnuHelpPDF1"
        Me.Separator34.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator34.Key = "Separator"
        Me.Separator34.Name = "Separator34"
        Me.mnuHelpForum1.Key = "mnuHelpForum"
        Me.mnuHelpForum1.Name = "mnuHelpForum1"
        Me.Separator35.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator35.Key = "Separator"
        Me.Separator35.Name = "Separator35"
        Me.mnuAbout1.Key = "mnuAbout"
        Me.mnuAbout1.Name = "mnuAbout1"
        Me.mnuHelpInteractive.Key = "mnuHelpInteractive"
        Me.mnuHelpInteractive.Name = "mnuHelpInteractive"
        Me.mnuHelpInteractive.Text = "Open On-Line Help..."
        Me.mnuHelpPDF.ImageIndex = 113
        Me.mnuHelpPDF.Key = "mnuHelpPDF"
        Me.mnuHelpPDF.Name = "mnuHelpPDF"
        Me.mnuHelpPDF.Text = "Open PDF Help..."
        Me.mnuHelpForum.Key = "mnuHelpForum"
        Me.mnuHelpForum.Name = "mnuHelpForum"
        Me.mnuHelpForum.Text = "Open Community Forum..."
        Me.mnuAbout.ImageIndex = 82
        Me.mnuAbout.Key = "mnuAbout"
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Text = "About..."
        Me.mnuEdit.ImageIndex = 1
        Me.mnuEdit.Key = "mnuEdit"
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Text = "Edit"
        Me.mnuDelete.ImageIndex = 38
        Me.mnuDelete.Key = "mnuDelete"
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Text = "Delete"
        Me.mnuAttachto.Commands.AddRange(New Janus.Windows.UI.CommandBars.UICommand() {Me.mnuAttachToProject1, Me.mnuAttachtoUnattach1, Me.Separator38, Me.mnuAttachToContact1, Me.mnuAttachToCompanies1, Me.mnuAttachToGroups1})
        Me.mnuAttachto.Key = "mnuAttachto"
        Me.mnuAttachto.Name = "mnuAttachto"
        Me.mnuAttachto.Text = "Attach to"
        Me.mnuAttachToProject1.Key = "mnuAttachToProject"
        Me.mnuAttachToProject1.Name = "mnuAttachToProject1"
        Me.mnuAttachtoUnattach1.Key = "mnuAttachtoUnattach"
        Me.mnuAttachtoUnattach1.Name = "mnuAttachtoUnattach1"
        Me.Separator38.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
        Me.Separator38.Key = "Separator"
        Me.Separator38.Name = "Separator38"
        Me.mnuAttachToContact1.Key = "mnuAttachToContact"
        Me.mnuAttachToContact1.Name = "mnuAttachToContact1"
        Me.mnuAttachToCompanies1.Key = "mnuAttachToCompanies"
        Me.mnuAttachToCompanies1.Name = "mnuAttachToCompanies1"
        Me.mnuAttachToGroups1.Key = "mnuAttachToGroups"
        Me.mnuAttachToGroups1.Name = "mnuAttachToGroups1"
        Me.mnuAttachToContact.Key = "mnuAttachToContact"
        Me.mnuAttachToContact.Name = "mnuAttachToContact"
        Me.mnuAttachToContact.Text = "Contacts..."
        Me.mnuAttachToCompanies.Key = "mnuAttachToCompanies"
        Me.mnuAttachToCompanies.Name = "mnuAttachToCompanies"
        Me.mnuAttachToCompanies.Text = "Companies..."
        Me.mnuAttachToGroups.Key = "mnuAttachToGroups"
        Me.mnuAttachToGroups.Name = "mnuAttachToGroups"
        Me.mnuAttachToGroups.Text = "Groups..."
        Me.mnuAttachToProject.Key = "mnuAttachToProject"
        Me.mnuAttachToProject.Name = "mnuAttachToProject"
        Me.mnuAttachToProject.Text = "Project..."
        Me.mnuAttachtoUnattach.Key = "mnuAttachtoUnattach"
        Me.mnuAttachtoUnattach.Name = "mnuAttachtoUnattach"
    End Sub

End Class
