Partial Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UsrViewCalendar))
        Dim GridEX_Filters_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_DateRange_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_Types_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_Priorities_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEx_Users_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_Resources_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_Options_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXColorRules_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("726e8f04-ba78-4ec8-bfb2-b4a33ebe79f2"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("ee72e0b6-206d-496c-af8e-a7d854d82ead"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("18f1f967-da0e-416a-a361-6ef8f88ad383"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("e775f117-9811-476d-a963-5d59e6902fe3"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("3961484b-0063-416c-9cf7-8b2ff6e43c8d"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("af9b9045-6dc8-4cc7-8033-101c8252b2c7"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("22c63723-ae5c-4a35-b36e-83ecbb4c8f7c"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("472f267d-1f3e-4017-8cd2-2ed6fe89b495"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("18de776c-5d21-4e67-a337-4d6ca0851428"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("5fb32ef8-8e71-4507-a636-2b874fa2fb4b"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("1524c679-a154-419b-bad4-8f7ed9780ec7"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("821943c5-cdd1-4faa-b4da-3d2d034d25e3"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("e94f4318-3597-40d6-8e18-a738f524f7ae"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("f7e73e47-9d9b-4943-b150-8cebd1ad17bb"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("474aa158-67ca-42e7-84fd-2c8d222c7422"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("5ec9d320-3f0b-49e0-839b-d4de9cdb2330"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("96be1ed2-f382-4496-b902-ab9e8c54d4e1"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("c36c10e0-5b8d-44d4-a2f2-71306d43ee83"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("e2c90536-7356-4b93-a9f6-1efd34454d67"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("a0ceb442-07ce-42f7-9d5d-95e918f0fd46"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("f7026a92-7151-4f13-a795-7b82ab5a03f6"), Janus.Windows.UI.Dock.PanelGroupStyle.Tab, False, New System.Drawing.Point(395, 236), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("96be1ed2-f382-4496-b902-ab9e8c54d4e1"), New System.Guid("f7026a92-7151-4f13-a795-7b82ab5a03f6"), -1, False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("e2c90536-7356-4b93-a9f6-1efd34454d67"), New System.Guid("f7026a92-7151-4f13-a795-7b82ab5a03f6"), -1, False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("5106d9e0-ae2b-4c07-9398-688f902c0637"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("54a647ad-1141-4e07-8b09-522e12d54ce3"), New System.Drawing.Point(293, 247), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("5c760c8b-b5ba-4b0e-8971-0091a3e0e223"), New System.Drawing.Point(439, 369), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("a68736ce-1a5b-4305-a417-e321b3ffcd08"), New System.Drawing.Point(23, 407), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("3ef2b187-48bf-42fb-8715-ebbcd19559a9"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("d853f84e-15ef-4b1c-b7f9-3e5fb09a5d9b"), New System.Drawing.Point(799, 460), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("2f3d4924-2b85-4d10-b0fb-2a2ebf8b06f2"), New System.Drawing.Point(750, 612), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("ca9665ff-6092-4eec-8299-8934544852a0"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("742bf181-6b89-4735-88d7-656cd16e7ff5"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.EndPanelInfo()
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
        Me.uiPanelFilters.BorderCaption = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelFilters.BorderPanel = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelFilters.Closed = True
        Me.uiPanelFilters.FloatingLocation = New System.Drawing.Point(23, 407)
        Me.uiPanelFilters.InnerContainer = Me.uiPanelFiltersContainer
        Me.uiPanelFilters.Location = New System.Drawing.Point(0, 32)
        Me.uiPanelFilters.Name = "uiPanelFilters"
        Me.uiPanelFilters.Size = New System.Drawing.Size(200, 749)
        Me.uiPanelFilters.TabIndex = 4
        Me.uiPanelFilters.Text = "Panel Filters"
        Me.uiPanelFiltersContainer.Controls.Add(Me.GridEX_Filters)
        Me.uiPanelFiltersContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelFiltersContainer.Name = "uiPanelFiltersContainer"
        Me.uiPanelFiltersContainer.Size = New System.Drawing.Size(200, 749)
        Me.uiPanelFiltersContainer.TabIndex = 0
        '
        'GridEX_Filters
        '
        Me.GridEX_Filters.ColumnAutoResize = True
        Me.GridEX_Filters.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEX_Filters_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Filters_DesignTimeLayout.LayoutString")
        Me.GridEX_Filters.DesignTimeLayout = GridEX_Filters_DesignTimeLayout
        Me.GridEX_Filters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Filters.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_Filters.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX_Filters.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Filters.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_Filters.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_Filters.GroupByBoxVisible = False
        Me.GridEX_Filters.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Filters.Name = "GridEX_Filters"
        Me.GridEX_Filters.Size = New System.Drawing.Size(200, 749)
        Me.GridEX_Filters.TabIndex = 6
        Me.GridEX_Filters.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'UiPanelGroupPreferences
        '
        Me.UiPanelGroupPreferences.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.VerticalTiles
        Me.UiPanelGroupPreferences.Location = New System.Drawing.Point(0, 626)
        Me.UiPanelGroupPreferences.Name = "UiPanelGroupPreferences"
        Me.UiPanelGroupPreferences.Size = New System.Drawing.Size(905, 155)
        Me.UiPanelGroupPreferences.TabIndex = 4
        '
        'uiPanelDateRange
        '
        Me.uiPanelDateRange.BorderCaption = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelDateRange.BorderPanel = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelDateRange.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelDateRange.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelDateRange.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelDateRange.CaptionHeight = 22
        Me.uiPanelDateRange.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Flat
        Me.uiPanelDateRange.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelDateRange.ImageKey = "panel_Dates.bmp"
        Me.uiPanelDateRange.InnerContainer = Me.uiPanelDateRangeContainer
        Me.uiPanelDateRange.Location = New System.Drawing.Point(0, 4)
        Me.uiPanelDateRange.Name = "uiPanelDateRange"
        Me.uiPanelDateRange.Size = New System.Drawing.Size(150, 151)
        Me.uiPanelDateRange.TabIndex = 4
        Me.uiPanelDateRange.Text = "Date Range"
        '
        'uiPanelDateRangeContainer
        '
        Me.uiPanelDateRangeContainer.Controls.Add(Me.Panel3)
        Me.uiPanelDateRangeContainer.Controls.Add(Me.Panel2)
        Me.uiPanelDateRangeContainer.Location = New System.Drawing.Point(1, 22)
        Me.uiPanelDateRangeContainer.Name = "uiPanelDateRangeContainer"
        Me.uiPanelDateRangeContainer.Size = New System.Drawing.Size(148, 128)
        Me.uiPanelDateRangeContainer.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GridEX_DateRange)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 18)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(148, 110)
        Me.Panel3.TabIndex = 9
        '
        'GridEX_DateRange
        '
        Me.GridEX_DateRange.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_DateRange.ColumnAutoResize = True
        Me.GridEX_DateRange.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEX_DateRange_DesignTimeLayout.LayoutString = resources.GetString("GridEX_DateRange_DesignTimeLayout.LayoutString")
        Me.GridEX_DateRange.DesignTimeLayout = GridEX_DateRange_DesignTimeLayout
        Me.GridEX_DateRange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_DateRange.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_DateRange.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_DateRange.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_DateRange.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_DateRange.GroupByBoxVisible = False
        Me.GridEX_DateRange.HideSelection = Janus.Windows.GridEX.HideSelection.WithoutFocus
        Me.GridEX_DateRange.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.AllColumns
        Me.GridEX_DateRange.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_DateRange.Name = "GridEX_DateRange"
        Me.GridEX_DateRange.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Custom
        Me.GridEX_DateRange.Office2007CustomColor = System.Drawing.Color.White
        Me.GridEX_DateRange.RowFormatStyle.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.GridEX_DateRange.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GridEX_DateRange.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GridEX_DateRange.Size = New System.Drawing.Size(148, 110)
        Me.GridEX_DateRange.TabIndex = 7
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.uiBtnViewMode)
        Me.Panel2.Controls.Add(Me.UibtnGotoToday)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(148, 18)
        Me.Panel2.TabIndex = 8
        '
        'uiBtnViewMode
        '
        Me.uiBtnViewMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiBtnViewMode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiBtnViewMode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnViewMode.Location = New System.Drawing.Point(47, 0)
        Me.uiBtnViewMode.Name = "uiBtnViewMode"
        Me.uiBtnViewMode.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.uiBtnViewMode.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiBtnViewMode.Size = New System.Drawing.Size(101, 18)
        Me.uiBtnViewMode.TabIndex = 3
        Me.uiBtnViewMode.Text = "View as Timeline"
        Me.uiBtnViewMode.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'UibtnGotoToday
        '
        Me.UibtnGotoToday.Dock = System.Windows.Forms.DockStyle.Left
        Me.UibtnGotoToday.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UibtnGotoToday.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UibtnGotoToday.Location = New System.Drawing.Point(0, 0)
        Me.UibtnGotoToday.Name = "UibtnGotoToday"
        Me.UibtnGotoToday.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.UibtnGotoToday.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.UibtnGotoToday.Size = New System.Drawing.Size(47, 18)
        Me.UibtnGotoToday.TabIndex = 4
        Me.UibtnGotoToday.Text = "Today"
        Me.UibtnGotoToday.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'uiPanelTypes
        '
        Me.uiPanelTypes.BorderCaption = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelTypes.BorderPanel = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelTypes.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelTypes.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelTypes.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelTypes.CaptionHeight = 22
        Me.uiPanelTypes.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Flat
        Me.uiPanelTypes.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelTypes.ImageKey = "panel_Types.bmp"
        Me.uiPanelTypes.InnerContainer = Me.uiPanelTypesContainer
        Me.uiPanelTypes.Location = New System.Drawing.Point(154, 4)
        Me.uiPanelTypes.Name = "uiPanelTypes"
        Me.uiPanelTypes.Size = New System.Drawing.Size(150, 151)
        Me.uiPanelTypes.TabIndex = 1
        Me.uiPanelTypes.Text = "Types"
        '
        'uiPanelTypesContainer
        '
        Me.uiPanelTypesContainer.Controls.Add(Me.GridEX_Types)
        Me.uiPanelTypesContainer.Location = New System.Drawing.Point(1, 22)
        Me.uiPanelTypesContainer.Name = "uiPanelTypesContainer"
        Me.uiPanelTypesContainer.Size = New System.Drawing.Size(148, 128)
        Me.uiPanelTypesContainer.TabIndex = 0
        '
        'GridEX_Types
        '
        Me.GridEX_Types.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Types.ColumnAutoResize = True
        Me.GridEX_Types.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEX_Types_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Types_DesignTimeLayout.LayoutString")
        Me.GridEX_Types.DesignTimeLayout = GridEX_Types_DesignTimeLayout
        Me.GridEX_Types.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Types.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_Types.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_Types.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Types.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_Types.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_Types.GroupByBoxVisible = False
        Me.GridEX_Types.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Types.Name = "GridEX_Types"
        Me.GridEX_Types.Size = New System.Drawing.Size(148, 128)
        Me.GridEX_Types.TabIndex = 7
        Me.GridEX_Types.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'uiPanelPriority
        '
        Me.uiPanelPriority.BorderCaption = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelPriority.BorderPanel = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelPriority.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelPriority.CaptionDisplayMode = Janus.Windows.UI.Dock.PanelCaptionDisplayMode.ImageAndText
        Me.uiPanelPriority.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelPriority.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelPriority.CaptionHeight = 22
        Me.uiPanelPriority.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Flat
        Me.uiPanelPriority.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelPriority.ImageKey = "panel_Priorities.bmp"
        Me.uiPanelPriority.InnerContainer = Me.uiPanelPriorityContainer
        Me.uiPanelPriority.Location = New System.Drawing.Point(308, 4)
        Me.uiPanelPriority.Name = "uiPanelPriority"
        Me.uiPanelPriority.Size = New System.Drawing.Size(113, 151)
        Me.uiPanelPriority.TabIndex = 2
        Me.uiPanelPriority.Text = "Priority"
        '
        'uiPanelPriorityContainer
        '
        Me.uiPanelPriorityContainer.Controls.Add(Me.GridEX_Priorities)
        Me.uiPanelPriorityContainer.Location = New System.Drawing.Point(1, 22)
        Me.uiPanelPriorityContainer.Name = "uiPanelPriorityContainer"
        Me.uiPanelPriorityContainer.Size = New System.Drawing.Size(111, 128)
        Me.uiPanelPriorityContainer.TabIndex = 0
        '
        'GridEX_Priorities
        '
        Me.GridEX_Priorities.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Priorities.ColumnAutoResize = True
        Me.GridEX_Priorities.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEX_Priorities_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Priorities_DesignTimeLayout.LayoutString")
        Me.GridEX_Priorities.DesignTimeLayout = GridEX_Priorities_DesignTimeLayout
        Me.GridEX_Priorities.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Priorities.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_Priorities.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_Priorities.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Priorities.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_Priorities.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_Priorities.GroupByBoxVisible = False
        Me.GridEX_Priorities.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Priorities.Name = "GridEX_Priorities"
        Me.GridEX_Priorities.Size = New System.Drawing.Size(111, 128)
        Me.GridEX_Priorities.TabIndex = 6
        Me.GridEX_Priorities.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'uiPanelUsers
        '
        Me.uiPanelUsers.BorderCaption = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelUsers.BorderPanel = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelUsers.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelUsers.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelUsers.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelUsers.CaptionHeight = 22
        Me.uiPanelUsers.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Flat
        Me.uiPanelUsers.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelUsers.ImageKey = "panel_Users.bmp"
        Me.uiPanelUsers.InnerContainer = Me.uiPanelUsersContainer
        Me.uiPanelUsers.Location = New System.Drawing.Point(425, 4)
        Me.uiPanelUsers.Name = "uiPanelUsers"
        Me.uiPanelUsers.Size = New System.Drawing.Size(113, 151)
        Me.uiPanelUsers.TabIndex = 3
        Me.uiPanelUsers.Text = "Scheduled For"
        '
        'uiPanelUsersContainer
        '
        Me.uiPanelUsersContainer.Controls.Add(Me.GridEx_Users)
        Me.uiPanelUsersContainer.Location = New System.Drawing.Point(1, 22)
        Me.uiPanelUsersContainer.Name = "uiPanelUsersContainer"
        Me.uiPanelUsersContainer.Size = New System.Drawing.Size(111, 128)
        Me.uiPanelUsersContainer.TabIndex = 0
        '
        'GridEx_Users
        '
        Me.GridEx_Users.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEx_Users.ColumnAutoResize = True
        Me.GridEx_Users.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEx_Users_DesignTimeLayout.LayoutString = resources.GetString("GridEx_Users_DesignTimeLayout.LayoutString")
        Me.GridEx_Users.DesignTimeLayout = GridEx_Users_DesignTimeLayout
        Me.GridEx_Users.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEx_Users.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEx_Users.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEx_Users.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEx_Users.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEx_Users.GroupByBoxVisible = False
        Me.GridEx_Users.Location = New System.Drawing.Point(0, 0)
        Me.GridEx_Users.Name = "GridEx_Users"
        Me.GridEx_Users.Size = New System.Drawing.Size(111, 128)
        Me.GridEx_Users.TabIndex = 7
        Me.GridEx_Users.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'uiPanelResources
        '
        Me.uiPanelResources.BorderCaption = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelResources.BorderPanel = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelResources.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelResources.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelResources.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelResources.CaptionHeight = 22
        Me.uiPanelResources.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Flat
        Me.uiPanelResources.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelResources.ImageKey = "panel_Options.bmp"
        Me.uiPanelResources.InnerContainer = Me.uiPanelResourcesContainer
        Me.uiPanelResources.Location = New System.Drawing.Point(542, 4)
        Me.uiPanelResources.Name = "uiPanelResources"
        Me.uiPanelResources.Size = New System.Drawing.Size(112, 151)
        Me.uiPanelResources.TabIndex = 4
        Me.uiPanelResources.Text = "Resources"
        '
        'uiPanelResourcesContainer
        '
        Me.uiPanelResourcesContainer.Controls.Add(Me.GridEX_Resources)
        Me.uiPanelResourcesContainer.Location = New System.Drawing.Point(1, 22)
        Me.uiPanelResourcesContainer.Name = "uiPanelResourcesContainer"
        Me.uiPanelResourcesContainer.Size = New System.Drawing.Size(110, 128)
        Me.uiPanelResourcesContainer.TabIndex = 0
        '
        'GridEX_Resources
        '
        Me.GridEX_Resources.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Resources.ColumnAutoResize = True
        Me.GridEX_Resources.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEX_Resources_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Resources_DesignTimeLayout.LayoutString")
        Me.GridEX_Resources.DesignTimeLayout = GridEX_Resources_DesignTimeLayout
        Me.GridEX_Resources.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Resources.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_Resources.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Resources.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_Resources.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_Resources.GroupByBoxVisible = False
        Me.GridEX_Resources.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Resources.Name = "GridEX_Resources"
        Me.GridEX_Resources.Size = New System.Drawing.Size(110, 128)
        Me.GridEX_Resources.TabIndex = 5
        Me.GridEX_Resources.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'uiPanelOptions
        '
        Me.uiPanelOptions.BorderCaption = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelOptions.BorderPanel = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelOptions.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelOptions.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelOptions.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelOptions.CaptionHeight = 22
        Me.uiPanelOptions.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Flat
        Me.uiPanelOptions.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelOptions.ImageKey = "panel_Options.bmp"
        Me.uiPanelOptions.InnerContainer = Me.uiPanelOptionsContainer
        Me.uiPanelOptions.Location = New System.Drawing.Point(658, 4)
        Me.uiPanelOptions.Name = "uiPanelOptions"
        Me.uiPanelOptions.Size = New System.Drawing.Size(112, 151)
        Me.uiPanelOptions.TabIndex = 5
        Me.uiPanelOptions.Text = "Options"
        '
        'uiPanelOptionsContainer
        '
        Me.uiPanelOptionsContainer.Controls.Add(Me.GridEX_Options)
        Me.uiPanelOptionsContainer.Location = New System.Drawing.Point(1, 22)
        Me.uiPanelOptionsContainer.Name = "uiPanelOptionsContainer"
        Me.uiPanelOptionsContainer.Size = New System.Drawing.Size(110, 128)
        Me.uiPanelOptionsContainer.TabIndex = 0
        '
        'GridEX_Options
        '
        Me.GridEX_Options.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Options.ColumnAutoResize = True
        Me.GridEX_Options.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEX_Options_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Options_DesignTimeLayout.LayoutString")
        Me.GridEX_Options.DesignTimeLayout = GridEX_Options_DesignTimeLayout
        Me.GridEX_Options.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Options.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_Options.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_Options.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Options.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_Options.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_Options.GroupByBoxVisible = False
        Me.GridEX_Options.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Options.Name = "GridEX_Options"
        Me.GridEX_Options.Size = New System.Drawing.Size(110, 128)
        Me.GridEX_Options.TabIndex = 7
        Me.GridEX_Options.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'uiPanelColorRules
        '
        Me.uiPanelColorRules.BorderCaption = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelColorRules.BorderPanel = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelColorRules.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelColorRules.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelColorRules.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelColorRules.CaptionHeight = 22
        Me.uiPanelColorRules.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Flat
        Me.uiPanelColorRules.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelColorRules.ImageKey = "panel_Color.bmp"
        Me.uiPanelColorRules.InnerContainer = Me.uiPanelColorRulesContainer
        Me.uiPanelColorRules.Location = New System.Drawing.Point(774, 4)
        Me.uiPanelColorRules.Name = "uiPanelColorRules"
        Me.uiPanelColorRules.Size = New System.Drawing.Size(131, 151)
        Me.uiPanelColorRules.TabIndex = 6
        Me.uiPanelColorRules.Text = "Color Rules"
        '
        'uiPanelColorRulesContainer
        '
        Me.uiPanelColorRulesContainer.Controls.Add(Me.GridEXColorRules)
        Me.uiPanelColorRulesContainer.Location = New System.Drawing.Point(1, 22)
        Me.uiPanelColorRulesContainer.Name = "uiPanelColorRulesContainer"
        Me.uiPanelColorRulesContainer.Size = New System.Drawing.Size(129, 128)
        Me.uiPanelColorRulesContainer.TabIndex = 0
        '
        'GridEXColorRules
        '
        Me.GridEXColorRules.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXColorRules.ColumnAutoResize = True
        Me.GridEXColorRules.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEXColorRules_DesignTimeLayout.LayoutString = resources.GetString("GridEXColorRules_DesignTimeLayout.LayoutString")
        Me.GridEXColorRules.DesignTimeLayout = GridEXColorRules_DesignTimeLayout
        Me.GridEXColorRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXColorRules.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEXColorRules.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEXColorRules.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEXColorRules.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEXColorRules.GroupByBoxVisible = False
        Me.GridEXColorRules.Location = New System.Drawing.Point(0, 0)
        Me.GridEXColorRules.Name = "GridEXColorRules"
        Me.GridEXColorRules.Size = New System.Drawing.Size(129, 128)
        Me.GridEXColorRules.TabIndex = 5
        Me.GridEXColorRules.UseGroupRowSelector = True
        Me.GridEXColorRules.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'UiPanelGroupSideBar
        '
        Me.UiPanelGroupSideBar.BorderPanel = Janus.Windows.UI.InheritableBoolean.True
        Me.UiPanelGroupSideBar.Location = New System.Drawing.Point(560, 28)
        Me.UiPanelGroupSideBar.Name = "UiPanelGroupSideBar"
        Me.UiPanelGroupSideBar.Size = New System.Drawing.Size(345, 598)
        Me.UiPanelGroupSideBar.TabIndex = 8
        '
        'uiPanelCalendarSmall
        '
        Me.uiPanelCalendarSmall.BorderCaption = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelCalendarSmall.BorderPanel = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelCalendarSmall.BorderPanelColor = System.Drawing.SystemColors.ControlDark
        Me.uiPanelCalendarSmall.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelCalendarSmall.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelCalendarSmall.CaptionStyle = Janus.Windows.UI.Dock.PanelCaptionStyle.Flat
        Me.uiPanelCalendarSmall.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
        Me.uiPanelCalendarSmall.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.True
        Me.uiPanelCalendarSmall.ImageKey = "Schedule.bmp"
        Me.uiPanelCalendarSmall.InnerContainer = Me.uiPanelCalendarSmallContainer
        Me.uiPanelCalendarSmall.Location = New System.Drawing.Point(4, 0)
        Me.uiPanelCalendarSmall.Name = "uiPanelCalendarSmall"
        Me.uiPanelCalendarSmall.Size = New System.Drawing.Size(341, 213)
        Me.uiPanelCalendarSmall.TabIndex = 0
        Me.uiPanelCalendarSmall.Text = "Navigation Calendar"
        '
        'uiPanelCalendarSmallContainer
        '
        Me.uiPanelCalendarSmallContainer.Controls.Add(Me.calendar1)
        Me.uiPanelCalendarSmallContainer.Controls.Add(Me.uiPanelCalendarButtons)
        Me.uiPanelCalendarSmallContainer.Controls.Add(Me.Panel1)
        Me.uiPanelCalendarSmallContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelCalendarSmallContainer.Name = "uiPanelCalendarSmallContainer"
        Me.uiPanelCalendarSmallContainer.Size = New System.Drawing.Size(339, 189)
        Me.uiPanelCalendarSmallContainer.TabIndex = 0
        '
        'calendar1
        '
        Me.calendar1.AllowDrop = True
        Me.calendar1.AutoSize = False
        Me.calendar1.DaysFormatStyle.BackColor = System.Drawing.Color.White
        Me.calendar1.DaysHeadersFormatStyle.BackColor = System.Drawing.Color.White
        Me.calendar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.calendar1.FirstMonth = New Date(2006, 1, 1, 0, 0, 0, 0)
        Me.calendar1.FocusOnClick = False
        Me.calendar1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.calendar1.HeadersFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.calendar1.Location = New System.Drawing.Point(0, 40)
        Me.calendar1.MonthBackgroundStyle.BackColor = System.Drawing.Color.White
        Me.calendar1.Name = "calendar1"
        Me.calendar1.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(79, Byte), Integer))
        Me.calendar1.SelectedInactiveFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.calendar1.SelectionStyle = Janus.Windows.Schedule.CalendarSelectionStyle.Date
        Me.calendar1.Size = New System.Drawing.Size(339, 149)
        Me.calendar1.TabIndex = 8
        Me.calendar1.TodayRectColor = System.Drawing.Color.Crimson
        Me.calendar1.TrailingFormatStyle.ForeColor = System.Drawing.SystemColors.GrayText
        Me.calendar1.VisualStyle = Janus.Windows.Schedule.VisualStyle.Office2007
        '
        'uiPanelCalendarButtons
        '
        Me.uiPanelCalendarButtons.Controls.Add(Me.uiBtnMonth)
        Me.uiPanelCalendarButtons.Controls.Add(Me.uiBtnWorkWeek)
        Me.uiPanelCalendarButtons.Controls.Add(Me.uiBtnWeek)
        Me.uiPanelCalendarButtons.Controls.Add(Me.uiBtnDay)
        Me.uiPanelCalendarButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.uiPanelCalendarButtons.Location = New System.Drawing.Point(0, 20)
        Me.uiPanelCalendarButtons.Name = "uiPanelCalendarButtons"
        Me.uiPanelCalendarButtons.Size = New System.Drawing.Size(339, 20)
        Me.uiPanelCalendarButtons.TabIndex = 10
        '
        'uiBtnMonth
        '
        Me.uiBtnMonth.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnMonth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnMonth.Location = New System.Drawing.Point(105, 0)
        Me.uiBtnMonth.Name = "uiBtnMonth"
        Me.uiBtnMonth.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.uiBtnMonth.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiBtnMonth.Size = New System.Drawing.Size(231, 21)
        Me.uiBtnMonth.TabIndex = 3
        Me.uiBtnMonth.Text = "Month"
        Me.uiBtnMonth.VisualStyle = Janus.Windows.UI.VisualStyle.Office2003
        '
        'uiBtnWorkWeek
        '
        Me.uiBtnWorkWeek.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    End Sub

End Class
