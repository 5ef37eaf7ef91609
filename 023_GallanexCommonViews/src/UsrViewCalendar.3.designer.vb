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
        Dim GridEXColorRules_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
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
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("e7e68f8f-3d2f-4a77-a0d1-11bfea5779cb"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.EndPanelInfo()
        '
        'uiPanelFilters
        '
        Me.uiPanelFilters.Closed = True
        Me.uiPanelFilters.FloatingLocation = New System.Drawing.Point(23, 407)
        Me.uiPanelFilters.InnerContainer = Me.uiPanelFiltersContainer
        Me.uiPanelFilters.Location = New System.Drawing.Point(0, 32)
        Me.uiPanelFilters.Name = "uiPanelFilters"
        Me.uiPanelFilters.Size = New System.Drawing.Size(200, 749)
        Me.uiPanelFilters.TabIndex = 4
        Me.uiPanelFilters.Text = "Panel Filters"
        '
        'uiPanelFiltersContainer
        '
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
        Me.GridEX_Filters.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_Filters.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Filters.GroupByBoxVisible = False
        Me.GridEX_Filters.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Filters.Name = "GridEX_Filters"
        Me.GridEX_Filters.Size = New System.Drawing.Size(200, 749)
        Me.GridEX_Filters.TabIndex = 6
        Me.GridEX_Filters.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'UiPanelGroupPreferences
        '
        Me.UiPanelGroupPreferences.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.HorizontalTiles
        Me.UiPanelGroupPreferences.Location = New System.Drawing.Point(0, 436)
        Me.UiPanelGroupPreferences.Name = "UiPanelGroupPreferences"
        Me.UiPanelGroupPreferences.Size = New System.Drawing.Size(1418, 155)
        Me.UiPanelGroupPreferences.TabIndex = 4
        '
        'uiPanelDateRange
        '
        Me.uiPanelDateRange.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelDateRange.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelDateRange.InnerContainer = Me.uiPanelDateRangeContainer
        Me.uiPanelDateRange.Location = New System.Drawing.Point(0, 4)
        Me.uiPanelDateRange.Name = "uiPanelDateRange"
        Me.uiPanelDateRange.Size = New System.Drawing.Size(240, 151)
        Me.uiPanelDateRange.TabIndex = 4
        Me.uiPanelDateRange.Text = "Date Range"
        '
        'uiPanelDateRangeContainer
        '
        Me.uiPanelDateRangeContainer.Controls.Add(Me.Panel3)
        Me.uiPanelDateRangeContainer.Controls.Add(Me.Panel2)
        Me.uiPanelDateRangeContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelDateRangeContainer.Name = "uiPanelDateRangeContainer"
        Me.uiPanelDateRangeContainer.Size = New System.Drawing.Size(238, 127)
        Me.uiPanelDateRangeContainer.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GridEX_DateRange)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 18)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(238, 109)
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
        Me.GridEX_DateRange.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_DateRange.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_DateRange.GroupByBoxVisible = False
        Me.GridEX_DateRange.HideSelection = Janus.Windows.GridEX.HideSelection.WithoutFocus
        Me.GridEX_DateRange.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWithEvaluateAllColumns
        Me.GridEX_DateRange.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_DateRange.Name = "GridEX_DateRange"
        Me.GridEX_DateRange.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEX_DateRange.OfficeCustomColor = System.Drawing.Color.White
        Me.GridEX_DateRange.RowFormatStyle.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.GridEX_DateRange.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GridEX_DateRange.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.GridEX_DateRange.Size = New System.Drawing.Size(238, 109)
        Me.GridEX_DateRange.TabIndex = 7
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.uiBtnViewMode)
        Me.Panel2.Controls.Add(Me.UibtnGotoToday)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(238, 18)
        Me.Panel2.TabIndex = 8
        '
        'uiBtnViewMode
        '
        Me.uiBtnViewMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiBtnViewMode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiBtnViewMode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnViewMode.Location = New System.Drawing.Point(47, 0)
        Me.uiBtnViewMode.Name = "uiBtnViewMode"
        Me.uiBtnViewMode.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.uiBtnViewMode.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiBtnViewMode.Size = New System.Drawing.Size(191, 18)
        Me.uiBtnViewMode.TabIndex = 3
        Me.uiBtnViewMode.Text = "View as Timeline"
        Me.uiBtnViewMode.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'UibtnGotoToday
        '
        Me.UibtnGotoToday.Dock = System.Windows.Forms.DockStyle.Left
        Me.UibtnGotoToday.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.UibtnGotoToday.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UibtnGotoToday.Location = New System.Drawing.Point(0, 0)
        Me.UibtnGotoToday.Name = "UibtnGotoToday"
        Me.UibtnGotoToday.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.UibtnGotoToday.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.UibtnGotoToday.Size = New System.Drawing.Size(47, 18)
        Me.UibtnGotoToday.TabIndex = 4
        Me.UibtnGotoToday.Text = "Today"
        Me.UibtnGotoToday.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'uiPanelTypes
        '
        Me.uiPanelTypes.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelTypes.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelTypes.InnerContainer = Me.uiPanelTypesContainer
        Me.uiPanelTypes.Location = New System.Drawing.Point(244, 4)
        Me.uiPanelTypes.Name = "uiPanelTypes"
        Me.uiPanelTypes.Size = New System.Drawing.Size(216, 151)
        Me.uiPanelTypes.TabIndex = 1
        Me.uiPanelTypes.Text = "Types"
        '
        'uiPanelTypesContainer
        '
        Me.uiPanelTypesContainer.Controls.Add(Me.GridEX_Types)
        Me.uiPanelTypesContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelTypesContainer.Name = "uiPanelTypesContainer"
        Me.uiPanelTypesContainer.Size = New System.Drawing.Size(214, 127)
        Me.uiPanelTypesContainer.TabIndex = 0
        '
        'GridEX_Types
        '
        Me.GridEX_Types.BackColor = System.Drawing.Color.White
        Me.GridEX_Types.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Types.ColumnAutoResize = True
        Me.GridEX_Types.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEX_Types_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Types_DesignTimeLayout.LayoutString")
        Me.GridEX_Types.DesignTimeLayout = GridEX_Types_DesignTimeLayout
        Me.GridEX_Types.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Types.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_Types.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_Types.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Types.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_Types.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Types.GroupByBoxVisible = False
        Me.GridEX_Types.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Types.Name = "GridEX_Types"
        Me.GridEX_Types.Size = New System.Drawing.Size(214, 127)
        Me.GridEX_Types.TabIndex = 7
        Me.GridEX_Types.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'uiPanelPriority
        '
        Me.uiPanelPriority.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelPriority.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelPriority.InnerContainer = Me.uiPanelPriorityContainer
        Me.uiPanelPriority.Location = New System.Drawing.Point(464, 4)
        Me.uiPanelPriority.Name = "uiPanelPriority"
        Me.uiPanelPriority.Size = New System.Drawing.Size(244, 151)
        Me.uiPanelPriority.TabIndex = 2
        Me.uiPanelPriority.Text = "Priority"
        '
        'uiPanelPriorityContainer
        '
        Me.uiPanelPriorityContainer.Controls.Add(Me.GridEX_Priorities)
        Me.uiPanelPriorityContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelPriorityContainer.Name = "uiPanelPriorityContainer"
        Me.uiPanelPriorityContainer.Size = New System.Drawing.Size(242, 127)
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
        Me.GridEX_Priorities.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_Priorities.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Priorities.GroupByBoxVisible = False
        Me.GridEX_Priorities.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Priorities.Name = "GridEX_Priorities"
        Me.GridEX_Priorities.Size = New System.Drawing.Size(242, 127)
        Me.GridEX_Priorities.TabIndex = 6
        Me.GridEX_Priorities.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'uiPanelUsers
        '
        Me.uiPanelUsers.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelUsers.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelUsers.InnerContainer = Me.uiPanelUsersContainer
        Me.uiPanelUsers.Location = New System.Drawing.Point(712, 4)
        Me.uiPanelUsers.Name = "uiPanelUsers"
        Me.uiPanelUsers.Size = New System.Drawing.Size(263, 151)
        Me.uiPanelUsers.TabIndex = 3
        Me.uiPanelUsers.Text = "Scheduled For"
        '
        'uiPanelUsersContainer
        '
        Me.uiPanelUsersContainer.Controls.Add(Me.GridEx_Users)
        Me.uiPanelUsersContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelUsersContainer.Name = "uiPanelUsersContainer"
        Me.uiPanelUsersContainer.Size = New System.Drawing.Size(261, 127)
        Me.uiPanelUsersContainer.TabIndex = 0
        '
        'GridEx_Users
        '
        Me.GridEx_Users.AcceptsEscape = False
        Me.GridEx_Users.BackColor = System.Drawing.Color.White
        Me.GridEx_Users.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEx_Users.ColumnAutoResize = True
        Me.GridEx_Users.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEx_Users_DesignTimeLayout.LayoutString = resources.GetString("GridEx_Users_DesignTimeLayout.LayoutString")
        Me.GridEx_Users.DesignTimeLayout = GridEx_Users_DesignTimeLayout
        Me.GridEx_Users.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEx_Users.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.GridEx_Users.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEx_Users.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEx_Users.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEx_Users.GroupByBoxVisible = False
        Me.GridEx_Users.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.FormattedValueStartsWith
        Me.GridEx_Users.Location = New System.Drawing.Point(0, 0)
        Me.GridEx_Users.Name = "GridEx_Users"
        Me.GridEx_Users.OfficeCustomColor = System.Drawing.Color.White
        Me.GridEx_Users.RowFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEx_Users.ScrollBarWidth = 18
        Me.GridEx_Users.Size = New System.Drawing.Size(261, 127)
        Me.GridEx_Users.TabIndex = 7
        Me.GridEx_Users.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        Me.GridEx_Users.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'uiPanelResources
        '
        Me.uiPanelResources.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelResources.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelResources.InnerContainer = Me.uiPanelResourcesContainer
        Me.uiPanelResources.Location = New System.Drawing.Point(979, 4)
        Me.uiPanelResources.Name = "uiPanelResources"
        Me.uiPanelResources.Size = New System.Drawing.Size(196, 151)
        Me.uiPanelResources.TabIndex = 4
        Me.uiPanelResources.Text = "Resources"
        '
        'uiPanelResourcesContainer
        '
        Me.uiPanelResourcesContainer.Controls.Add(Me.GridEX_Resources)
        Me.uiPanelResourcesContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelResourcesContainer.Name = "uiPanelResourcesContainer"
        Me.uiPanelResourcesContainer.Size = New System.Drawing.Size(194, 127)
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
        Me.GridEX_Resources.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX_Resources.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Resources.GroupByBoxVisible = False
        Me.GridEX_Resources.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_Resources.Name = "GridEX_Resources"
        Me.GridEX_Resources.Size = New System.Drawing.Size(194, 127)
        Me.GridEX_Resources.TabIndex = 5
        Me.GridEX_Resources.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'uiPanelColorRules
        '
        Me.uiPanelColorRules.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelColorRules.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelColorRules.InnerContainer = Me.uiPanelColorRulesContainer
        Me.uiPanelColorRules.Location = New System.Drawing.Point(1179, 4)
        Me.uiPanelColorRules.Name = "uiPanelColorRules"
        Me.uiPanelColorRules.Size = New System.Drawing.Size(239, 151)
        Me.uiPanelColorRules.TabIndex = 6
        Me.uiPanelColorRules.Text = "Color Rules"
        '
        'uiPanelColorRulesContainer
        '
        Me.uiPanelColorRulesContainer.Controls.Add(Me.GridEXColorRules)
        Me.uiPanelColorRulesContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelColorRulesContainer.Name = "uiPanelColorRulesContainer"
        Me.uiPanelColorRulesContainer.Size = New System.Drawing.Size(237, 127)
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
        Me.GridEXColorRules.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEXColorRules.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEXColorRules.GroupByBoxVisible = False
        Me.GridEXColorRules.Location = New System.Drawing.Point(0, 0)
        Me.GridEXColorRules.Name = "GridEXColorRules"
        Me.GridEXColorRules.Size = New System.Drawing.Size(237, 127)
        Me.GridEXColorRules.TabIndex = 5
        Me.GridEXColorRules.UseGroupRowSelector = True
        Me.GridEXColorRules.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'UiPanelGroupSideBar
        '
        Me.UiPanelGroupSideBar.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.UiPanelGroupSideBar.Location = New System.Drawing.Point(1242, 28)
        Me.UiPanelGroupSideBar.Name = "UiPanelGroupSideBar"
        Me.UiPanelGroupSideBar.Size = New System.Drawing.Size(176, 408)
        Me.UiPanelGroupSideBar.TabIndex = 8
        '
        'uiPanelCalendarSmall
        '
        Me.uiPanelCalendarSmall.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelCalendarSmall.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelCalendarSmall.InnerContainer = Me.uiPanelCalendarSmallContainer
        Me.uiPanelCalendarSmall.Location = New System.Drawing.Point(4, 0)
        Me.uiPanelCalendarSmall.Name = "uiPanelCalendarSmall"
        Me.uiPanelCalendarSmall.Size = New System.Drawing.Size(172, 145)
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
        Me.uiPanelCalendarSmallContainer.Size = New System.Drawing.Size(170, 121)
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
        Me.calendar1.SelectionStyle = Janus.Windows.Schedule.CalendarSelectionStyle.Day
        Me.calendar1.Size = New System.Drawing.Size(170, 81)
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
        Me.uiPanelCalendarButtons.Size = New System.Drawing.Size(170, 20)
        Me.uiPanelCalendarButtons.TabIndex = 10
        Me.uiPanelCalendarButtons.Visible = False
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
        Me.uiBtnMonth.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.uiBtnMonth.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiBtnMonth.Size = New System.Drawing.Size(62, 21)
        Me.uiBtnMonth.TabIndex = 3
        Me.uiBtnMonth.Text = "Month"
        Me.uiBtnMonth.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'uiBtnWorkWeek
        '
        Me.uiBtnWorkWeek.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnWorkWeek.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnWorkWeek.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnWorkWeek.Location = New System.Drawing.Point(69, 0)
        Me.uiBtnWorkWeek.Name = "uiBtnWorkWeek"
        Me.uiBtnWorkWeek.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.uiBtnWorkWeek.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiBtnWorkWeek.Size = New System.Drawing.Size(37, 21)
        Me.uiBtnWorkWeek.TabIndex = 2
        Me.uiBtnWorkWeek.Text = "Week"
        Me.uiBtnWorkWeek.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'uiBtnWeek
        '
        Me.uiBtnWeek.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnWeek.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnWeek.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnWeek.Location = New System.Drawing.Point(31, 0)
        Me.uiBtnWeek.Name = "uiBtnWeek"
        Me.uiBtnWeek.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.uiBtnWeek.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiBtnWeek.Size = New System.Drawing.Size(40, 21)
        Me.uiBtnWeek.TabIndex = 1
        Me.uiBtnWeek.Text = "Work"
        Me.uiBtnWeek.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'uiBtnDay
        '
        Me.uiBtnDay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uiBtnDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnDay.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiBtnDay.Location = New System.Drawing.Point(0, 0)
        Me.uiBtnDay.Name = "uiBtnDay"
        Me.uiBtnDay.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Custom
        Me.uiBtnDay.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiBtnDay.Size = New System.Drawing.Size(32, 21)
        Me.uiBtnDay.TabIndex = 0
        Me.uiBtnDay.Text = "Day"
        Me.uiBtnDay.VisualStyle = Janus.Windows.UI.VisualStyle.Office2007
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.UiCboMonth)
        Me.Panel1.Controls.Add(Me.UiCboYear)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(170, 20)
        Me.Panel1.TabIndex = 9
        Me.Panel1.Visible = False
        '
        'UiCboMonth
        '
        Me.UiCboMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UiCboMonth.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UiCboMonth.Items.AddRange(New Object() {"2001", "2002", "2003", "2004", "2005", "2006", "2007", "2008", "2009"})
        Me.UiCboMonth.Location = New System.Drawing.Point(0, 0)
        Me.UiCboMonth.Name = "UiCboMonth"
        Me.UiCboMonth.Size = New System.Drawing.Size(106, 21)
        Me.UiCboMonth.TabIndex = 23
        '
        'UiCboYear
        '
        Me.UiCboYear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UiCboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UiCboYear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UiCboYear.Items.AddRange(New Object() {"2001", "2002", "2003", "2004", "2005", "2006", "2007", "2008", "2009"})
        Me.UiCboYear.Location = New System.Drawing.Point(105, 0)
        Me.UiCboYear.Name = "UiCboYear"
        Me.UiCboYear.Size = New System.Drawing.Size(63, 21)
        Me.UiCboYear.TabIndex = 22
        '
        'UiPanelGroup3
        '
        Me.UiPanelGroup3.BorderPanelColor = System.Drawing.Color.Gainsboro
        Me.UiPanelGroup3.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.Tab
        Me.UiPanelGroup3.ImageKey = "new.bmp"
        Me.UiPanelGroup3.Location = New System.Drawing.Point(4, 149)
        Me.UiPanelGroup3.Name = "UiPanelGroup3"
        Me.UiPanelGroup3.SelectedPanel = Me.uiPanelGridExTasks
        Me.UiPanelGroup3.Size = New System.Drawing.Size(172, 259)
        Me.UiPanelGroup3.SplitterSize = 4
        Me.UiPanelGroup3.TabIndex = 1
        Me.UiPanelGroup3.Visible = False
        '
        'uiPanelGridExTasks
        '
        Me.uiPanelGridExTasks.FloatingLocation = New System.Drawing.Point(799, 460)
        Me.uiPanelGridExTasks.InnerContainer = Me.uiPanelGridExTasksContainer
        Me.uiPanelGridExTasks.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelGridExTasks.Name = "uiPanelGridExTasks"
        Me.uiPanelGridExTasks.Size = New System.Drawing.Size(172, 240)
        Me.uiPanelGridExTasks.TabIndex = 4
        Me.uiPanelGridExTasks.Text = "TaskList"
        Me.uiPanelGridExTasks.TextAlignment = Janus.Windows.UI.Dock.PanelTextAlignment.Center
        '
        'uiPanelGridExTasksContainer
        '
        Me.uiPanelGridExTasksContainer.Location = New System.Drawing.Point(1, 24)
        Me.uiPanelGridExTasksContainer.Name = "uiPanelGridExTasksContainer"
        Me.uiPanelGridExTasksContainer.Size = New System.Drawing.Size(170, 216)
        Me.uiPanelGridExTasksContainer.TabIndex = 0
        '
        'uiPanelPowerNotes
        '
        Me.uiPanelPowerNotes.FloatingLocation = New System.Drawing.Point(750, 612)
        Me.uiPanelPowerNotes.InnerContainer = Me.uiPanelPowerNotesContainer
        Me.uiPanelPowerNotes.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelPowerNotes.Name = "uiPanelPowerNotes"
        Me.uiPanelPowerNotes.Size = New System.Drawing.Size(172, 240)
        Me.uiPanelPowerNotes.TabIndex = 4
        Me.uiPanelPowerNotes.Text = "Notes"
        Me.uiPanelPowerNotes.TextAlignment = Janus.Windows.UI.Dock.PanelTextAlignment.Center
        '
        'uiPanelPowerNotesContainer
        '
        Me.uiPanelPowerNotesContainer.Location = New System.Drawing.Point(1, 24)
        Me.uiPanelPowerNotesContainer.Name = "uiPanelPowerNotesContainer"
        Me.uiPanelPowerNotesContainer.Size = New System.Drawing.Size(170, 216)
        Me.uiPanelPowerNotesContainer.TabIndex = 0
        '
        'uiPanelDayView
        '
        Me.uiPanelDayView.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelDayView.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelDayView.InnerContainer = Me.uiPanelDayViewContainer
        Me.uiPanelDayView.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelDayView.Name = "uiPanelDayView"
        Me.uiPanelDayView.Size = New System.Drawing.Size(172, 240)
        Me.uiPanelDayView.TabIndex = 4
        Me.uiPanelDayView.Text = "DayView"
        '
        'uiPanelDayViewContainer
        '
        Me.uiPanelDayViewContainer.Location = New System.Drawing.Point(1, 24)
        Me.uiPanelDayViewContainer.Name = "uiPanelDayViewContainer"
        Me.uiPanelDayViewContainer.Size = New System.Drawing.Size(170, 216)
        Me.uiPanelDayViewContainer.TabIndex = 0
        '
        'uiPanelTimeLine
        '
        Me.uiPanelTimeLine.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelTimeLine.BorderCaption = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelTimeLine.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelTimeLine.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelTimeLine.Closed = True
        Me.uiPanelTimeLine.FloatingLocation = New System.Drawing.Point(439, 369)
        Me.uiPanelTimeLine.InnerContainer = Me.uiPanelTimeLineContainer
        Me.uiPanelTimeLine.Location = New System.Drawing.Point(0, 337)
        Me.uiPanelTimeLine.Name = "uiPanelTimeLine"
        Me.uiPanelTimeLine.Size = New System.Drawing.Size(800, 154)
        Me.uiPanelTimeLine.TabIndex = 4
        Me.uiPanelTimeLine.Text = "Panel TimeLine"
        '
        'uiPanelTimeLineContainer
        '
        Me.uiPanelTimeLineContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelTimeLineContainer.Name = "uiPanelTimeLineContainer"
        Me.uiPanelTimeLineContainer.Size = New System.Drawing.Size(800, 154)
        Me.uiPanelTimeLineContainer.TabIndex = 0
        '
        'uiPanelSchedule
        '
        Me.uiPanelSchedule.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelSchedule.AllowResize = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelSchedule.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelSchedule.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelSchedule.FloatingLocation = New System.Drawing.Point(293, 247)
        Me.uiPanelSchedule.InnerContainer = Me.uiPanelScheduleContainer
        Me.uiPanelSchedule.Location = New System.Drawing.Point(0, 28)
        Me.uiPanelSchedule.Name = "uiPanelSchedule"
        Me.uiPanelSchedule.Size = New System.Drawing.Size(1242, 408)
        Me.uiPanelSchedule.TabIndex = 4
        Me.uiPanelSchedule.Text = "Panel Schedule"
        '
        'uiPanelScheduleContainer
        '
        Me.uiPanelScheduleContainer.Controls.Add(Me.pnlCalendarHeader)
        Me.uiPanelScheduleContainer.Location = New System.Drawing.Point(1, 1)
        Me.uiPanelScheduleContainer.Name = "uiPanelScheduleContainer"
        Me.uiPanelScheduleContainer.Size = New System.Drawing.Size(1240, 406)
        Me.uiPanelScheduleContainer.TabIndex = 0
        '
        'pnlCalendarHeader
        '
        Me.pnlCalendarHeader.BackColor = System.Drawing.Color.White
        Me.pnlCalendarHeader.Controls.Add(Me.btnPanelFilters)
        Me.pnlCalendarHeader.Controls.Add(Me.btnPanel)
        Me.pnlCalendarHeader.Controls.Add(Me.btnDireactions)
        Me.pnlCalendarHeader.Controls.Add(Me.btnCreateLookup)
        Me.pnlCalendarHeader.Controls.Add(Me.btnPrint)
        Me.pnlCalendarHeader.Controls.Add(Me.Panel7)
        Me.pnlCalendarHeader.Controls.Add(Me.btnColor)
        Me.pnlCalendarHeader.Controls.Add(Me.btnDocument)
        Me.pnlCalendarHeader.Controls.Add(Me.btnExcel)
        Me.pnlCalendarHeader.Controls.Add(Me.Panel6)
        Me.pnlCalendarHeader.Controls.Add(Me.btnToggleTimeline)
        Me.pnlCalendarHeader.Controls.Add(Me.btnFields)
        Me.pnlCalendarHeader.Controls.Add(Me.btnOptions)
        Me.pnlCalendarHeader.Controls.Add(Me.Panel5)
        Me.pnlCalendarHeader.Controls.Add(Me.Panel4)
        Me.pnlCalendarHeader.Controls.Add(Me.btnViewMonth)
        Me.pnlCalendarHeader.Controls.Add(Me.btnViewWeek)
        Me.pnlCalendarHeader.Controls.Add(Me.btnViewWork)
        Me.pnlCalendarHeader.Controls.Add(Me.btnViewDay)
        Me.pnlCalendarHeader.Controls.Add(Me.btnToday)
        Me.pnlCalendarHeader.Controls.Add(Me.btnNext)
        Me.pnlCalendarHeader.Controls.Add(Me.bntPrevious)
        Me.pnlCalendarHeader.Controls.Add(Me.uiBtnNext)
        Me.pnlCalendarHeader.Controls.Add(Me.uiBtnPrevious)
        Me.pnlCalendarHeader.Controls.Add(Me.lblCalendarHeader)
        Me.pnlCalendarHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCalendarHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlCalendarHeader.Name = "pnlCalendarHeader"
        Me.pnlCalendarHeader.Size = New System.Drawing.Size(1240, 35)
        Me.pnlCalendarHeader.TabIndex = 0
        '
        'btnPanelFilters
        '
        Me.btnPanelFilters.ActAsDropDown = False
        Me.btnPanelFilters.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPanelFilters.Appearance.BackColor = System.Drawing.Color.White
        Me.btnPanelFilters.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPanelFilters.Appearance.Options.UseBackColor = True
        Me.btnPanelFilters.Appearance.Options.UseFont = True
        Me.btnPanelFilters.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnPanelFilters.ImageOptions.ImageIndex = 18
        Me.btnPanelFilters.ImageOptions.ImageList = Me.ImgPanels
        Me.btnPanelFilters.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPanelFilters.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPanelFilters.Location = New System.Drawing.Point(1191, 4)
        Me.btnPanelFilters.LookAndFeel.SkinName = "Caramel"
        Me.btnPanelFilters.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnPanelFilters.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnPanelFilters.Name = "btnPanelFilters"
        Me.btnPanelFilters.Size = New System.Drawing.Size(22, 26)
        Me.btnPanelFilters.TabIndex = 232
        Me.btnPanelFilters.ToolTip = "Hide / Show panels at the bottom"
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
        Me.ImgPanels.Images.SetKeyName(17, "tb_ShowPreview.png")
        Me.ImgPanels.Images.SetKeyName(18, "tb_ShowFilterPanels.png")
        '
        'btnPanel
        '
        Me.btnPanel.ActAsDropDown = False
        Me.btnPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPanel.Appearance.BackColor = System.Drawing.Color.White
        Me.btnPanel.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPanel.Appearance.Options.UseBackColor = True
        Me.btnPanel.Appearance.Options.UseFont = True
        Me.btnPanel.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnPanel.ImageOptions.ImageIndex = 17
        Me.btnPanel.ImageOptions.ImageList = Me.ImgPanels
        Me.btnPanel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPanel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPanel.Location = New System.Drawing.Point(1213, 4)
        Me.btnPanel.LookAndFeel.SkinName = "Caramel"
        Me.btnPanel.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnPanel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnPanel.Name = "btnPanel"
        Me.btnPanel.Size = New System.Drawing.Size(26, 26)
        Me.btnPanel.TabIndex = 231
        Me.btnPanel.ToolTip = "Hide / Show right side panels"
        '
        'btnDireactions
        '
        Me.btnDireactions.ActAsDropDown = False
        Me.btnDireactions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDireactions.Appearance.BackColor = System.Drawing.Color.White
        Me.btnDireactions.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDireactions.Appearance.Options.UseBackColor = True
        Me.btnDireactions.Appearance.Options.UseFont = True
        Me.btnDireactions.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnDireactions.ImageOptions.Image = CType(resources.GetObject("btnDireactions.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDireactions.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnDireactions.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnDireactions.Location = New System.Drawing.Point(841, 5)
        Me.btnDireactions.LookAndFeel.SkinName = "Caramel"
        Me.btnDireactions.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnDireactions.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnDireactions.Name = "btnDireactions"
        Me.btnDireactions.Size = New System.Drawing.Size(26, 26)
        Me.btnDireactions.TabIndex = 230
        Me.btnDireactions.ToolTip = "Directions"
        Me.btnDireactions.Visible = False
        '
        'btnCreateLookup
        '
        Me.btnCreateLookup.ActAsDropDown = False
        Me.btnCreateLookup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCreateLookup.Appearance.BackColor = System.Drawing.Color.White
        Me.btnCreateLookup.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCreateLookup.Appearance.Options.UseBackColor = True
        Me.btnCreateLookup.Appearance.Options.UseFont = True
        Me.btnCreateLookup.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnCreateLookup.ImageOptions.Image = CType(resources.GetObject("btnCreateLookup.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCreateLookup.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCreateLookup.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCreateLookup.Location = New System.Drawing.Point(867, 5)
        Me.btnCreateLookup.LookAndFeel.SkinName = "Caramel"
        Me.btnCreateLookup.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnCreateLookup.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCreateLookup.Name = "btnCreateLookup"
        Me.btnCreateLookup.Size = New System.Drawing.Size(26, 26)
        Me.btnCreateLookup.TabIndex = 229
        Me.btnCreateLookup.ToolTip = "Create Lookup"
        '
        'btnPrint
        '
        Me.btnPrint.ActAsDropDown = False
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Appearance.BackColor = System.Drawing.Color.White
        Me.btnPrint.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.Appearance.Options.UseBackColor = True
    End Sub
End Class
