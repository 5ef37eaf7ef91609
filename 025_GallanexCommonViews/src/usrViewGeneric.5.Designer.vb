Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrViewGeneric))
        Dim GridEX_DateRange_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_AvailUsers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_Custom1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_Custom2_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_Queries_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_ColorRules_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("04ab905a-4b99-47e7-805f-04301fc74a2b"), New System.Drawing.Point(0, 0), New System.Drawing.Size(200, 200), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("7af11774-4ac6-4184-a68b-2e41646760af"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("4cfd9de3-2e78-4af5-aa1e-8d696ec20fb4"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(200, 200), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("8682b226-4bfa-4a80-95be-74f010dc267e"), New System.Drawing.Point(0, 0), New System.Drawing.Size(200, 200), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("cbf98c52-55b4-4295-a680-8730c054c8a4"), New System.Drawing.Point(999, 674), New System.Drawing.Size(200, 200), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("9acb9766-e5ae-4d81-8ee2-676ed2abdd8b"), New System.Drawing.Point(0, 0), New System.Drawing.Size(200, 200), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("311fe181-d27e-4aa2-8ac8-973d2a2196f0"), New System.Drawing.Point(0, 0), New System.Drawing.Size(200, 200), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("824b82a7-dc25-4671-bfa8-027f476e0f81"), New System.Drawing.Point(0, 0), New System.Drawing.Size(200, 200), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("46b4c21f-bd71-41ef-be03-f3ee9ee65fb9"), New System.Drawing.Point(2373, 685), New System.Drawing.Size(200, 200), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("bc416066-80d3-44ac-a863-bd25a51c4da4"), New System.Drawing.Point(2340, 687), New System.Drawing.Size(200, 200), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("700e2c3a-6078-4f74-a6f3-1cf3d569605a"), New System.Drawing.Point(2187, 408), New System.Drawing.Size(200, 200), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("5f90eb12-600e-4fba-886a-ca70f6bce4f2"), New System.Drawing.Point(2217, 284), New System.Drawing.Size(200, 200), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("0bbc3e0b-efa5-47eb-abed-0df2872b921a"), New System.Drawing.Point(0, 0), New System.Drawing.Size(200, 200), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("6015501f-e950-4d6f-b48b-e4f901fbe37a"), New System.Drawing.Point(2184, 172), New System.Drawing.Size(200, 200), False)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("ed90a71c-7e36-40a3-bd40-e31a3f08510b"), New System.Drawing.Point(578, 256), New System.Drawing.Size(200, 200), False)
        Me.UIPanelManager1.EndPanelInfo()
        Me.ImgPanels.ImageStream = CType(resources.GetObject("ImgPanels.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgPanels.TransparentColor = System.Drawing.Color.Magenta
        Me.ImgPanels.Images.SetKeyName(0, "panel_Events.bmp")
        Me.ImgPanels.Images.SetKeyName(1, "panel_Priorities.bmp")
        Me.ImgPanels.Images.SetKeyName(2, "panel_Types.bmp")
        Me.ImgPanels.Images.SetKeyName(3, "panel_Options.bmp")
        Me.ImgPanels.Images.SetKeyName(4, "PullDownTabHorz.bmp")
        Me.ImgPanels.Images.SetKeyName(5, "PullDownTabVert.bmp")
        Me.ImgPanels.Images.SetKeyName(6, "panel_Dates.bmp")
        Me.ImgPanels.Images.SetKeyName(7, "panel_Color.bmp")
        Me.ImgPanels.Images.SetKeyName(8, "PullDown.bmp")
        Me.ImgPanels.Images.SetKeyName(9, "PullUp.bmp")
        Me.ImgPanels.Images.SetKeyName(10, "panel_Users.bmp")
        Me.ImgPanels.Images.SetKeyName(11, "tb_Chart.png")
        Me.ImgPanels.Images.SetKeyName(12, "tb_Pivot.png")
        Me.ImgPanels.Images.SetKeyName(13, "tb_Find.png")
        Me.UiPanelGroup2.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UiPanelGroup2.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.TabGroup
        Me.UiPanelGroup2.Location = New System.Drawing.Point(0, 512)
        Me.UiPanelGroup2.Name = "UiPanelGroup2"
        Me.UiPanelGroup2.Size = New System.Drawing.Size(1114, 148)
        Me.UiPanelGroup2.TabIndex = 23
        Me.uiPanelDates.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelDates.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelDates.FloatingLocation = New System.Drawing.Point(0, 0)
        Me.uiPanelDates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.uiPanelDates.ImageKey = "panel_Dates.bmp"
        Me.uiPanelDates.InnerContainer = Me.uiPanelDateRangeContainer
        Me.uiPanelDates.Location = New System.Drawing.Point(0, 4)
        Me.uiPanelDates.Name = "uiPanelDates"
        Me.uiPanelDates.Size = New System.Drawing.Size(183, 144)
        Me.uiPanelDates.TabIndex = 4
        Me.uiPanelDates.Text = "Date Range"
        Me.uiPanelDateRangeContainer.Controls.Add(Me.GridEX_DateRange)
        Me.uiPanelDateRangeContainer.Controls.Add(Me.cboFilterDateRange)
        Me.uiPanelDateRangeContainer.Controls.Add(Me.Panel2)
        Me.uiPanelDateRangeContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelDateRangeContainer.Name = "uiPanelDateRangeContainer"
        Me.uiPanelDateRangeContainer.Size = New System.Drawing.Size(181, 120)
        Me.uiPanelDateRangeContainer.TabIndex = 0
        '
        'GridEX_DateRange
        '
        Me.GridEX_DateRange.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_DateRange.ColumnAutoResize = True
        Me.GridEX_DateRange.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_DateRange_DesignTimeLayout.LayoutString = resources.GetString("GridEX_DateRange_DesignTimeLayout.LayoutString")
        Me.GridEX_DateRange.DesignTimeLayout = GridEX_DateRange_DesignTimeLayout
        Me.GridEX_DateRange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_DateRange.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.GridEX_DateRange.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_DateRange.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_DateRange.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_DateRange.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_DateRange.GroupByBoxVisible = False
        Me.GridEX_DateRange.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEX_DateRange.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.FirstCharacter
        Me.GridEX_DateRange.Location = New System.Drawing.Point(0, 22)
        Me.GridEX_DateRange.Name = "GridEX_DateRange"
        Me.GridEX_DateRange.RowFormatStyle.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.GridEX_DateRange.ScrollBarWidth = 18
        Me.GridEX_DateRange.Size = New System.Drawing.Size(181, 98)
        Me.GridEX_DateRange.TabIndex = 6
        Me.GridEX_DateRange.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'cboFilterDateRange
        '
        Me.cboFilterDateRange.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboFilterDateRange.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboFilterDateRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterDateRange.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboFilterDateRange.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboFilterDateRange.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cboFilterDateRange.FormattingEnabled = True
        Me.cboFilterDateRange.Location = New System.Drawing.Point(0, 1)
        Me.cboFilterDateRange.Name = "cboFilterDateRange"
        Me.cboFilterDateRange.Size = New System.Drawing.Size(181, 21)
        Me.cboFilterDateRange.TabIndex = 8
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightGray
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(181, 1)
        Me.Panel2.TabIndex = 9
        '
        'uiPanelUsers
        '
        Me.uiPanelUsers.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelUsers.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelUsers.FloatingLocation = New System.Drawing.Point(0, 0)
        Me.uiPanelUsers.ImageKey = "panel_Users.bmp"
        Me.uiPanelUsers.InnerContainer = Me.uiPanelUsersContainer
        Me.uiPanelUsers.Location = New System.Drawing.Point(187, 4)
        Me.uiPanelUsers.Name = "uiPanelUsers"
        Me.uiPanelUsers.Size = New System.Drawing.Size(184, 144)
        Me.uiPanelUsers.TabIndex = 4
        Me.uiPanelUsers.Text = "Record Manager"
        Me.uiPanelUsersContainer.Controls.Add(Me.GridEX_AvailUsers)
        Me.uiPanelUsersContainer.Controls.Add(Me.cboFilterRecordManager)
        Me.uiPanelUsersContainer.Controls.Add(Me.Panel4)
        Me.uiPanelUsersContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelUsersContainer.Name = "uiPanelUsersContainer"
        Me.uiPanelUsersContainer.Size = New System.Drawing.Size(182, 120)
        Me.uiPanelUsersContainer.TabIndex = 0
        '
        'GridEX_AvailUsers
        '
        Me.GridEX_AvailUsers.BackColor = System.Drawing.Color.White
        Me.GridEX_AvailUsers.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_AvailUsers.ColumnAutoResize = True
        Me.GridEX_AvailUsers.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_AvailUsers_DesignTimeLayout.LayoutString = resources.GetString("GridEX_AvailUsers_DesignTimeLayout.LayoutString")
        Me.GridEX_AvailUsers.DesignTimeLayout = GridEX_AvailUsers_DesignTimeLayout
        Me.GridEX_AvailUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_AvailUsers.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_AvailUsers.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_AvailUsers.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_AvailUsers.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_AvailUsers.GroupByBoxVisible = False
        Me.GridEX_AvailUsers.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.AllCharacters
        Me.GridEX_AvailUsers.Location = New System.Drawing.Point(0, 22)
        Me.GridEX_AvailUsers.Name = "GridEX_AvailUsers"
        Me.GridEX_AvailUsers.OfficeCustomColor = System.Drawing.Color.White
        Me.GridEX_AvailUsers.RowFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEX_AvailUsers.ScrollBarWidth = 18
        Me.GridEX_AvailUsers.Size = New System.Drawing.Size(182, 98)
        Me.GridEX_AvailUsers.TabIndex = 5
        Me.GridEX_AvailUsers.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.GridEX_AvailUsers.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        '
        'cboFilterRecordManager
        '
        Me.cboFilterRecordManager.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboFilterRecordManager.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboFilterRecordManager.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterRecordManager.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboFilterRecordManager.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboFilterRecordManager.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cboFilterRecordManager.FormattingEnabled = True
        Me.cboFilterRecordManager.ItemHeight = 13
        Me.cboFilterRecordManager.Location = New System.Drawing.Point(0, 1)
        Me.cboFilterRecordManager.Name = "cboFilterRecordManager"
        Me.cboFilterRecordManager.Size = New System.Drawing.Size(182, 21)
        Me.cboFilterRecordManager.TabIndex = 10
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.LightGray
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(182, 1)
        Me.Panel4.TabIndex = 11
        '
        'uiPanelCustom1
        '
        Me.uiPanelCustom1.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelCustom1.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelCustom1.FloatingLocation = New System.Drawing.Point(0, 0)
        Me.uiPanelCustom1.ImageKey = "panel_Types.bmp"
        Me.uiPanelCustom1.InnerContainer = Me.uiPanelCustom1Container
        Me.uiPanelCustom1.Location = New System.Drawing.Point(375, 4)
        Me.uiPanelCustom1.Name = "uiPanelCustom1"
        Me.uiPanelCustom1.Size = New System.Drawing.Size(181, 144)
        Me.uiPanelCustom1.TabIndex = 4
        Me.uiPanelCustom1.Text = "Picklist 1"
        Me.uiPanelCustom1Container.Controls.Add(Me.GridEX_Custom1)
        Me.uiPanelCustom1Container.Controls.Add(Me.cboFilterPickLists1)
        Me.uiPanelCustom1Container.Controls.Add(Me.Panel5)
        Me.uiPanelCustom1Container.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelCustom1Container.Name = "uiPanelCustom1Container"
        Me.uiPanelCustom1Container.Size = New System.Drawing.Size(179, 120)
        Me.uiPanelCustom1Container.TabIndex = 0
        '
        'GridEX_Custom1
        '
        Me.GridEX_Custom1.BackColor = System.Drawing.Color.White
        Me.GridEX_Custom1.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Custom1.ColumnAutoResize = True
        Me.GridEX_Custom1.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_Custom1_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Custom1_DesignTimeLayout.LayoutString")
        Me.GridEX_Custom1.DesignTimeLayout = GridEX_Custom1_DesignTimeLayout
        Me.GridEX_Custom1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Custom1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_Custom1.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Custom1.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_Custom1.GroupByBoxVisible = False
        Me.GridEX_Custom1.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.AllCharacters
        Me.GridEX_Custom1.Location = New System.Drawing.Point(0, 22)
        Me.GridEX_Custom1.Name = "GridEX_Custom1"
        Me.GridEX_Custom1.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Gray
        Me.GridEX_Custom1.OfficeCustomColor = System.Drawing.SystemColors.ControlLight
        Me.GridEX_Custom1.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEX_Custom1.RowFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEX_Custom1.ScrollBarWidth = 18
        Me.GridEX_Custom1.Size = New System.Drawing.Size(179, 98)
        Me.GridEX_Custom1.TabIndex = 6
        Me.GridEX_Custom1.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.GridEX_Custom1.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        '
        'cboFilterPickLists1
        '
        Me.cboFilterPickLists1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboFilterPickLists1.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboFilterPickLists1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterPickLists1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboFilterPickLists1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboFilterPickLists1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cboFilterPickLists1.FormattingEnabled = True
        Me.cboFilterPickLists1.Location = New System.Drawing.Point(0, 1)
        Me.cboFilterPickLists1.Name = "cboFilterPickLists1"
        Me.cboFilterPickLists1.Size = New System.Drawing.Size(179, 21)
        Me.cboFilterPickLists1.TabIndex = 10
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.LightGray
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(179, 1)
        Me.Panel5.TabIndex = 11
        '
        'uiPanelCustom2
        '
        Me.uiPanelCustom2.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelCustom2.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelCustom2.FloatingLocation = New System.Drawing.Point(0, 0)
        Me.uiPanelCustom2.ImageKey = "panel_Types.bmp"
        Me.uiPanelCustom2.InnerContainer = Me.uiPanelCustom2Container
        Me.uiPanelCustom2.Location = New System.Drawing.Point(560, 4)
        Me.uiPanelCustom2.Name = "uiPanelCustom2"
        Me.uiPanelCustom2.Size = New System.Drawing.Size(182, 144)
        Me.uiPanelCustom2.TabIndex = 4
        Me.uiPanelCustom2.Text = "Picklist 2"
        Me.uiPanelCustom2Container.Controls.Add(Me.GridEX_Custom2)
        Me.uiPanelCustom2Container.Controls.Add(Me.cboFilterPickLists2)
        Me.uiPanelCustom2Container.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelCustom2Container.Name = "uiPanelCustom2Container"
        Me.uiPanelCustom2Container.Size = New System.Drawing.Size(180, 120)
        Me.uiPanelCustom2Container.TabIndex = 0
        '
        'GridEX_Custom2
        '
        Me.GridEX_Custom2.BackColor = System.Drawing.Color.White
        Me.GridEX_Custom2.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Custom2.ColumnAutoResize = True
        Me.GridEX_Custom2.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_Custom2_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Custom2_DesignTimeLayout.LayoutString")
        Me.GridEX_Custom2.DesignTimeLayout = GridEX_Custom2_DesignTimeLayout
        Me.GridEX_Custom2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Custom2.EmptyRows = True
        Me.GridEX_Custom2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_Custom2.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Custom2.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_Custom2.GroupByBoxVisible = False
        Me.GridEX_Custom2.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.AllCharacters
        Me.GridEX_Custom2.Location = New System.Drawing.Point(0, 21)
        Me.GridEX_Custom2.Name = "GridEX_Custom2"
        Me.GridEX_Custom2.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Gray
        Me.GridEX_Custom2.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GridEX_Custom2.RowFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEX_Custom2.ScrollBarWidth = 18
        Me.GridEX_Custom2.Size = New System.Drawing.Size(180, 99)
        Me.GridEX_Custom2.TabIndex = 7
        Me.GridEX_Custom2.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.GridEX_Custom2.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        '
        'cboFilterPickLists2
        '
        Me.cboFilterPickLists2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cboFilterPickLists2.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboFilterPickLists2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterPickLists2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboFilterPickLists2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboFilterPickLists2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cboFilterPickLists2.FormattingEnabled = True
        Me.cboFilterPickLists2.Location = New System.Drawing.Point(0, 0)
        Me.cboFilterPickLists2.Name = "cboFilterPickLists2"
        Me.cboFilterPickLists2.Size = New System.Drawing.Size(180, 21)
        Me.cboFilterPickLists2.TabIndex = 14
        '
        'uiPanelQuery
        '
        Me.uiPanelQuery.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelQuery.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelQuery.FloatingLocation = New System.Drawing.Point(2340, 687)
        Me.uiPanelQuery.ImageKey = "tb_Find.png"
        Me.uiPanelQuery.InnerContainer = Me.uiPanelQueryContainer
        Me.uiPanelQuery.Location = New System.Drawing.Point(746, 4)
        Me.uiPanelQuery.Name = "uiPanelQuery"
        Me.uiPanelQuery.Size = New System.Drawing.Size(181, 144)
        Me.uiPanelQuery.TabIndex = 4
        Me.uiPanelQuery.Text = "Lookup"
        Me.uiPanelQueryContainer.Controls.Add(Me.pnlQuery)
        Me.uiPanelQueryContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelQueryContainer.Name = "uiPanelQueryContainer"
        Me.uiPanelQueryContainer.Size = New System.Drawing.Size(179, 120)
        Me.uiPanelQueryContainer.TabIndex = 0
        '
        'pnlQuery
        '
        Me.pnlQuery.Controls.Add(Me.GridEX_Queries)
        Me.pnlQuery.Controls.Add(Me.Panel3)
        Me.pnlQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlQuery.Location = New System.Drawing.Point(0, 0)
        Me.pnlQuery.Name = "pnlQuery"
        Me.pnlQuery.Size = New System.Drawing.Size(179, 120)
        Me.pnlQuery.TabIndex = 11
        '
        'GridEX_Queries
        '
        Me.GridEX_Queries.BackColor = System.Drawing.Color.White
        Me.GridEX_Queries.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Queries.ColumnAutoResize = True
        Me.GridEX_Queries.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_Queries_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Queries_DesignTimeLayout.LayoutString")
        Me.GridEX_Queries.DesignTimeLayout = GridEX_Queries_DesignTimeLayout
        Me.GridEX_Queries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Queries.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_Queries.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Queries.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_Queries.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Queries.GroupByBoxVisible = False
        Me.GridEX_Queries.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.AllCharacters
        Me.GridEX_Queries.Location = New System.Drawing.Point(0, 20)
        Me.GridEX_Queries.Name = "GridEX_Queries"
        Me.GridEX_Queries.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Gray
        Me.GridEX_Queries.Size = New System.Drawing.Size(179, 100)
        Me.GridEX_Queries.TabIndex = 2
        Me.GridEX_Queries.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2010
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel3.Controls.Add(Me.uiBtnLookupEdit)
        Me.Panel3.Controls.Add(Me.uiBtnLookupAll)
        Me.Panel3.Controls.Add(Me.uiBtnCreateLookup)
        Me.Panel3.Controls.Add(Me.uiBtnSaveLookup)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(179, 20)
        Me.Panel3.TabIndex = 3
        '
        'uiBtnLookupEdit
        '
        Me.uiBtnLookupEdit.Dock = System.Windows.Forms.DockStyle.Left
        Me.uiBtnLookupEdit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnLookupEdit.Location = New System.Drawing.Point(135, 0)
        Me.uiBtnLookupEdit.Name = "uiBtnLookupEdit"
        Me.uiBtnLookupEdit.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.uiBtnLookupEdit.Size = New System.Drawing.Size(45, 20)
        Me.uiBtnLookupEdit.TabIndex = 5
        Me.uiBtnLookupEdit.Text = "Edit"
        Me.uiBtnLookupEdit.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'uiBtnLookupAll
        '
        Me.uiBtnLookupAll.Dock = System.Windows.Forms.DockStyle.Left
        Me.uiBtnLookupAll.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnLookupAll.Location = New System.Drawing.Point(90, 0)
        Me.uiBtnLookupAll.Name = "uiBtnLookupAll"
        Me.uiBtnLookupAll.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.uiBtnLookupAll.Size = New System.Drawing.Size(45, 20)
        Me.uiBtnLookupAll.TabIndex = 4
        Me.uiBtnLookupAll.Text = "All"
        Me.uiBtnLookupAll.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'uiBtnCreateLookup
        '
        Me.uiBtnCreateLookup.Dock = System.Windows.Forms.DockStyle.Left
        Me.uiBtnCreateLookup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnCreateLookup.Location = New System.Drawing.Point(45, 0)
        Me.uiBtnCreateLookup.Name = "uiBtnCreateLookup"
        Me.uiBtnCreateLookup.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.uiBtnCreateLookup.Size = New System.Drawing.Size(45, 20)
        Me.uiBtnCreateLookup.TabIndex = 3
        Me.uiBtnCreateLookup.Text = "New"
        Me.uiBtnCreateLookup.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'uiBtnSaveLookup
        '
        Me.uiBtnSaveLookup.Dock = System.Windows.Forms.DockStyle.Left
        Me.uiBtnSaveLookup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnSaveLookup.Location = New System.Drawing.Point(0, 0)
        Me.uiBtnSaveLookup.Name = "uiBtnSaveLookup"
        Me.uiBtnSaveLookup.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Gray
        Me.uiBtnSaveLookup.Size = New System.Drawing.Size(45, 20)
        Me.uiBtnSaveLookup.TabIndex = 2
        Me.uiBtnSaveLookup.Text = "Save"
        Me.uiBtnSaveLookup.VisualStyle = Janus.Windows.UI.VisualStyle.Office2010
        '
        'uiPanelColorRules
        '
        Me.uiPanelColorRules.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelColorRules.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelColorRules.FloatingLocation = New System.Drawing.Point(999, 674)
        Me.uiPanelColorRules.ImageKey = "panel_Color.bmp"
        Me.uiPanelColorRules.InnerContainer = Me.uiPnlColorRulesContainer
        Me.uiPanelColorRules.Location = New System.Drawing.Point(931, 4)
        Me.uiPanelColorRules.Name = "uiPanelColorRules"
        Me.uiPanelColorRules.Size = New System.Drawing.Size(183, 144)
        Me.uiPanelColorRules.TabIndex = 4
        Me.uiPanelColorRules.Text = "Color Rules"
        Me.uiPnlColorRulesContainer.Controls.Add(Me.GridEX_ColorRules)
        Me.uiPnlColorRulesContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPnlColorRulesContainer.Name = "uiPnlColorRulesContainer"
        Me.uiPnlColorRulesContainer.Size = New System.Drawing.Size(181, 120)
        Me.uiPnlColorRulesContainer.TabIndex = 0
        '
        'GridEX_ColorRules
        '
        Me.GridEX_ColorRules.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_ColorRules.ColumnAutoResize = True
        Me.GridEX_ColorRules.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_ColorRules_DesignTimeLayout.LayoutString = resources.GetString("GridEX_ColorRules_DesignTimeLayout.LayoutString")
        Me.GridEX_ColorRules.DesignTimeLayout = GridEX_ColorRules_DesignTimeLayout
        Me.GridEX_ColorRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_ColorRules.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_ColorRules.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_ColorRules.GridLines = Janus.Windows.GridEX.GridLines.Vertical
        Me.GridEX_ColorRules.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_ColorRules.GroupByBoxVisible = False
        Me.GridEX_ColorRules.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_ColorRules.Name = "GridEX_ColorRules"
        Me.GridEX_ColorRules.RowFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEX_ColorRules.Size = New System.Drawing.Size(181, 120)
        Me.GridEX_ColorRules.TabIndex = 3
        Me.GridEX_ColorRules.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        Me.GridEX_ColorRules.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'UiPanelGroup1
        '
        Me.UiPanelGroup1.Closed = True
        Me.UiPanelGroup1.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.TabGroup
        Me.UiPanelGroup1.Location = New System.Drawing.Point(0, 28)
        Me.UiPanelGroup1.Name = "UiPanelGroup1"
        Me.UiPanelGroup1.Size = New System.Drawing.Size(1114, 200)
        Me.UiPanelGroup1.TabIndex = 27
        '
        'uiPanelPivot
        '
        Me.uiPanelPivot.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelPivot.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelPivot.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelPivot.Closed = True
        Me.uiPanelPivot.FloatingLocation = New System.Drawing.Point(578, 256)
        Me.uiPanelPivot.ImageKey = "tb_Pivot.png"
        Me.uiPanelPivot.InnerContainer = Me.uiPanelPivotContainer
        Me.uiPanelPivot.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelPivot.Name = "uiPanelPivot"
        Me.uiPanelPivot.Size = New System.Drawing.Size(555, 196)
        Me.uiPanelPivot.TabIndex = 4
        Me.uiPanelPivot.Text = "Pivot"
        '
        'uiPanelPivotContainer
        '
        Me.uiPanelPivotContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelPivotContainer.Name = "uiPanelPivotContainer"
        Me.uiPanelPivotContainer.Size = New System.Drawing.Size(555, 196)
        Me.uiPanelPivotContainer.TabIndex = 0
        '
        'uiPanelChart
        '
        Me.uiPanelChart.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelChart.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelChart.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelChart.Closed = True
        Me.uiPanelChart.FloatingLocation = New System.Drawing.Point(2184, 172)
        Me.uiPanelChart.ImageKey = "tb_Chart.png"
        Me.uiPanelChart.InnerContainer = Me.uiPanelChartContainer
        Me.uiPanelChart.Location = New System.Drawing.Point(559, 0)
        Me.uiPanelChart.Name = "uiPanelChart"
        Me.uiPanelChart.Size = New System.Drawing.Size(555, 196)
        Me.uiPanelChart.TabIndex = 4
        Me.uiPanelChart.Text = "Chart"
        '
        'uiPanelChartContainer
        '
        Me.uiPanelChartContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelChartContainer.Name = "uiPanelChartContainer"
        Me.uiPanelChartContainer.Size = New System.Drawing.Size(555, 196)
        Me.uiPanelChartContainer.TabIndex = 0
        '
        'TimerRefresh
        '
        Me.TimerRefresh.Interval = 750000
        '
        'mnuEntityNew3
        '
        Me.mnuEntityNew3.Key = "mnuEntityNew"
        Me.mnuEntityNew3.Name = "mnuEntityNew3"
        '
        'mnuEntityEdit3
        '
        Me.mnuEntityEdit3.Key = "mnuEntityEdit"
        Me.mnuEntityEdit3.Name = "mnuEntityEdit3"
        '
        'mnuEntityDelete3
        '
        Me.mnuEntityDelete3.Key = "mnuEntityDelete"
        Me.mnuEntityDelete3.Name = "mnuEntityDelete3"
        '
        'uiPanelSubEntityList
        '
        Me.uiPanelSubEntityList.BackColor = System.Drawing.Color.Transparent
        Me.uiPanelSubEntityList.Controls.Add(Me.pbPullRight)
        Me.uiPanelSubEntityList.Controls.Add(Me.pbPullDown)
        Me.uiPanelSubEntityList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiPanelSubEntityList.Location = New System.Drawing.Point(0, 81)
        Me.uiPanelSubEntityList.Name = "uiPanelSubEntityList"
        Me.uiPanelSubEntityList.Size = New System.Drawing.Size(1112, 373)
        Me.uiPanelSubEntityList.TabIndex = 21
        '
        'pbPullRight
        '
        Me.pbPullRight.BackColor = System.Drawing.Color.Red
        Me.pbPullRight.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pbPullRight.Cursor = System.Windows.Forms.Cursors.VSplit
        Me.pbPullRight.Image = CType(resources.GetObject("pbPullRight.Image"), System.Drawing.Image)
        Me.pbPullRight.Location = New System.Drawing.Point(0, 0)
        Me.pbPullRight.Name = "pbPullRight"
        Me.pbPullRight.Size = New System.Drawing.Size(6, 26)
        Me.pbPullRight.TabIndex = 3
        Me.pbPullRight.TabStop = False
        '
        'pbPullDown
        '
        Me.pbPullDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbPullDown.BackColor = System.Drawing.Color.Red
        Me.pbPullDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pbPullDown.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.pbPullDown.Image = CType(resources.GetObject("pbPullDown.Image"), System.Drawing.Image)
        Me.pbPullDown.Location = New System.Drawing.Point(1039, 0)
        Me.pbPullDown.Name = "pbPullDown"
        Me.pbPullDown.Size = New System.Drawing.Size(26, 6)
        Me.pbPullDown.TabIndex = 2
        Me.pbPullDown.TabStop = False
        '
        'mnuOptions_General2
        '
        Me.mnuOptions_General2.Key = "mnuOptions_General"
        Me.mnuOptions_General2.Name = "mnuOptions_General2"
        '
        'SplitContainerGrid
        '
        Me.SplitContainerGrid.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainerGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerGrid.Location = New System.Drawing.Point(0, 56)
        Me.SplitContainerGrid.Name = "SplitContainerGrid"
        '
        'SplitContainerGrid.Panel1
        '
        Me.SplitContainerGrid.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainerGrid.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SplitContainerGrid.Panel1.Controls.Add(Me.pbPullLeft)
        Me.SplitContainerGrid.Panel1.Controls.Add(Me.pbPullUp)
        Me.SplitContainerGrid.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainerGrid.Panel1Collapsed = True
        Me.SplitContainerGrid.Panel1MinSize = 20
        '
        'SplitContainerGrid.Panel2
        '
        Me.SplitContainerGrid.Panel2.AllowDrop = True
        Me.SplitContainerGrid.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerGrid.Panel2.Controls.Add(Me.uiPanelSubEntityList)
        Me.SplitContainerGrid.Panel2.Controls.Add(Me.uiPanelTagMode)
        Me.SplitContainerGrid.Panel2.Controls.Add(Me.uiPanelFilter)
        Me.SplitContainerGrid.Panel2MinSize = 0
        Me.SplitContainerGrid.Size = New System.Drawing.Size(1114, 456)
        Me.SplitContainerGrid.SplitterDistance = 195
        Me.SplitContainerGrid.SplitterWidth = 3
        Me.SplitContainerGrid.TabIndex = 22
        Me.SplitContainerGrid.TabStop = False
        '
        'pbPullLeft
        '
        Me.pbPullLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbPullLeft.BackColor = System.Drawing.Color.Red
        Me.pbPullLeft.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pbPullLeft.Cursor = System.Windows.Forms.Cursors.VSplit
        Me.pbPullLeft.Image = CType(resources.GetObject("pbPullLeft.Image"), System.Drawing.Image)
        Me.pbPullLeft.Location = New System.Drawing.Point(187, 0)
        Me.pbPullLeft.Name = "pbPullLeft"
        Me.pbPullLeft.Size = New System.Drawing.Size(6, 26)
        Me.pbPullLeft.TabIndex = 4
        Me.pbPullLeft.TabStop = False
        '
        'pbPullUp
        '
        Me.pbPullUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbPullUp.BackColor = System.Drawing.Color.Red
        Me.pbPullUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pbPullUp.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.pbPullUp.Image = CType(resources.GetObject("pbPullUp.Image"), System.Drawing.Image)
        Me.pbPullUp.Location = New System.Drawing.Point(120, 402)
        Me.pbPullUp.Name = "pbPullUp"
        Me.pbPullUp.Size = New System.Drawing.Size(26, 6)
        Me.pbPullUp.TabIndex = 3
        Me.pbPullUp.TabStop = False
        '
        'uiPanelFilter
        '
        Me.uiPanelFilter.BackColor = System.Drawing.SystemColors.Info
        Me.uiPanelFilter.Controls.Add(Me.Panel14)
        Me.uiPanelFilter.Controls.Add(Me.FilterEditor1)
        Me.uiPanelFilter.Controls.Add(Me.pnlFilterLabel)
        Me.uiPanelFilter.Controls.Add(Me.Panel8)
        Me.uiPanelFilter.Controls.Add(Me.Panel6)
        Me.uiPanelFilter.Dock = System.Windows.Forms.DockStyle.Top
        Me.uiPanelFilter.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelFilter.Name = "uiPanelFilter"
        Me.uiPanelFilter.Size = New System.Drawing.Size(1112, 46)
        Me.uiPanelFilter.TabIndex = 26
        Me.uiPanelFilter.Visible = False
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel14.Location = New System.Drawing.Point(35, 44)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(867, 1)
        Me.Panel14.TabIndex = 10
        '
        'FilterEditor1
        '
        Me.FilterEditor1.AllowFilterByFieldValue = True
        Me.FilterEditor1.AllowNegateRootCondition = True
        Me.FilterEditor1.AutoApply = True
        Me.FilterEditor1.AutomaticHeightResize = True
        Me.FilterEditor1.AvailableConditionOperators = CType(262143, Janus.Windows.FilterEditor.AvailableConditionOperators)
        Me.FilterEditor1.BackColor = System.Drawing.SystemColors.Info
        Me.FilterEditor1.DefaultConditionOperator = Janus.Data.ConditionOperator.Contains
        Me.FilterEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterEditor1.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.UseFormatStyle
        Me.FilterEditor1.Location = New System.Drawing.Point(35, 0)
        Me.FilterEditor1.Margin = New System.Windows.Forms.Padding(0)
        Me.FilterEditor1.MinSize = New System.Drawing.Size(16, 45)
        Me.FilterEditor1.Name = "FilterEditor1"
        Me.FilterEditor1.OfficeColorScheme = Janus.Windows.Common.OfficeColorScheme.Gray
        Me.FilterEditor1.ScrollMode = Janus.Windows.UI.Dock.ScrollMode.Automatic
        Me.FilterEditor1.ScrollStep = 15
        Me.FilterEditor1.Size = New System.Drawing.Size(867, 45)
        Me.FilterEditor1.VisualStyle = Janus.Windows.Common.VisualStyle.Office2010
        '
        'pnlFilterLabel
        '
        Me.pnlFilterLabel.BackColor = System.Drawing.Color.Transparent
        Me.pnlFilterLabel.Controls.Add(Me.Panel10)
        Me.pnlFilterLabel.Controls.Add(Me.pnlCloseFilter)
        Me.pnlFilterLabel.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlFilterLabel.Location = New System.Drawing.Point(902, 0)
        Me.pnlFilterLabel.Name = "pnlFilterLabel"
        Me.pnlFilterLabel.Size = New System.Drawing.Size(210, 45)
        Me.pnlFilterLabel.TabIndex = 5
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.Transparent
        Me.Panel10.Controls.Add(Me.Panel15)
        Me.Panel10.Controls.Add(Me.lblFilterCount)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(167, 45)
        Me.Panel10.TabIndex = 2
    End Sub

End Class
