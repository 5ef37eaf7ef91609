Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrViewGeneric))
        Dim GridEx_AvailUsers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_Custom1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_Custom2_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_Queries_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEX_ColorRules_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("7af11774-4ac6-4184-a68b-2e41646760af"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("4cfd9de3-2e78-4af5-aa1e-8d696ec20fb4"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(200, 200), False)
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("8682b226-4bfa-4a80-95be-74f010dc267e"), New System.Drawing.Point(0, 0), New System.Drawing.Size(200, 200), False)
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("cbf98c52-55b4-4295-a680-8730c054c8a4"), New System.Drawing.Point(999, 674), New System.Drawing.Size(200, 200), False)
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("9acb9766-e5ae-4d81-8ee2-676ed2abdd8b"), New System.Drawing.Point(0, 0), New System.Drawing.Size(200, 200), False)
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("311fe181-d27e-4aa2-8ac8-973d2a2196f0"), New System.Drawing.Point(0, 0), New System.Drawing.Size(200, 200), False)
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("824b82a7-dc25-4671-bfa8-027f476e0f81"), New System.Drawing.Point(0, 0), New System.Drawing.Size(200, 200), False)
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("46b4c21f-bd71-41ef-be03-f3ee9ee65fb9"), New System.Drawing.Point(2373, 685), New System.Drawing.Size(200, 200), False)
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("bc416066-80d3-44ac-a863-bd25a51c4da4"), New System.Drawing.Point(2340, 687), New System.Drawing.Size(200, 200), False)
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("700e2c3a-6078-4f74-a6f3-1cf3d569605a"), New System.Drawing.Point(2187, 408), New System.Drawing.Size(200, 200), False)
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("5f90eb12-600e-4fba-886a-ca70f6bce4f2"), New System.Drawing.Point(2217, 284), New System.Drawing.Size(200, 200), False)
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("0bbc3e0b-efa5-47eb-abed-0df2872b921a"), New System.Drawing.Point(0, 0), New System.Drawing.Size(200, 200), False)
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("6015501f-e950-4d6f-b48b-e4f901fbe37a"), New System.Drawing.Point(2184, 172), New System.Drawing.Size(200, 200), False)
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("ed90a71c-7e36-40a3-bd40-e31a3f08510b"), New System.Drawing.Point(578, 256), New System.Drawing.Size(200, 200), False)
        UIPanelManager1.AddFloatingPanelInfo(New System.Guid("56b462af-4d11-496f-bc59-3515a9b51f69"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        UIPanelManager1.EndPanelInfo()
        Me.ImgPanels_v17.ImageStream = CType(resources.GetObject("ImgPanels_v17.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgPanels_v17.TransparentColor = System.Drawing.Color.Magenta
        Me.ImgPanels_v17.Images.SetKeyName(0, "panel_Events.bmp")
        Me.ImgPanels_v17.Images.SetKeyName(1, "panel_Priorities.bmp")
        Me.ImgPanels_v17.Images.SetKeyName(2, "panel_Types.bmp")
        Me.ImgPanels_v17.Images.SetKeyName(3, "panel_Options.bmp")
        Me.ImgPanels_v17.Images.SetKeyName(4, "PullDownTabHorz.bmp")
        Me.ImgPanels_v17.Images.SetKeyName(5, "PullDownTabVert.bmp")
        Me.ImgPanels_v17.Images.SetKeyName(6, "panel_Dates.bmp")
        Me.ImgPanels_v17.Images.SetKeyName(7, "panel_Color.bmp")
        Me.ImgPanels_v17.Images.SetKeyName(8, "PullDown.bmp")
        Me.ImgPanels_v17.Images.SetKeyName(9, "PullUp.bmp")
        Me.ImgPanels_v17.Images.SetKeyName(10, "panel_Users.bmp")
        Me.ImgPanels_v17.Images.SetKeyName(11, "tb_Chart.png")
        Me.ImgPanels_v17.Images.SetKeyName(12, "tb_Pivot.png")
        Me.ImgPanels_v17.Images.SetKeyName(13, "tb_Find.png")
        Me.UiPanelGroupBottom.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UiPanelGroupBottom.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.Tab
        Me.UiPanelGroupBottom.Location = New System.Drawing.Point(0, 263)
        Me.UiPanelGroupBottom.Name = "UiPanelGroupBottom"
        Me.UiPanelGroupBottom.Size = New System.Drawing.Size(1909, 187)
        Me.UiPanelGroupBottom.TabIndex = 23
        Me.uiPanelDates.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelDates.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelDates.FloatingLocation = New System.Drawing.Point(0, 0)
        Me.uiPanelDates.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiPanelDates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.uiPanelDates.ImageKey = "panel_Dates.bmp"
        Me.uiPanelDates.InnerContainer = Me.uiPanelDateRangeContainer
        Me.uiPanelDates.Location = New System.Drawing.Point(0, 4)
        Me.uiPanelDates.Name = "uiPanelDates"
        Me.uiPanelDates.Size = New System.Drawing.Size(317, 183)
        Me.uiPanelDates.TabIndex = 4
        Me.uiPanelDates.Text = "Date Range"
        Me.uiPanelDateRangeContainer.Controls.Add(Me.GridEX_DateRange)
        Me.uiPanelDateRangeContainer.Controls.Add(Me.cboFilterDateRange)
        Me.uiPanelDateRangeContainer.Controls.Add(Me.Panel2)
        Me.uiPanelDateRangeContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelDateRangeContainer.Name = "uiPanelDateRangeContainer"
        Me.uiPanelDateRangeContainer.Size = New System.Drawing.Size(315, 159)
        Me.uiPanelDateRangeContainer.TabIndex = 0
        Me.GridEX_DateRange.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridEX_DateRange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_DateRange.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX_DateRange.ItemHeight = 14
        Me.GridEX_DateRange.Location = New System.Drawing.Point(0, 22)
        Me.GridEX_DateRange.Name = "GridEX_DateRange"
        Me.GridEX_DateRange.Size = New System.Drawing.Size(315, 137)
        Me.GridEX_DateRange.TabIndex = 6
        Me.cboFilterDateRange.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboFilterDateRange.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboFilterDateRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterDateRange.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboFilterDateRange.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboFilterDateRange.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cboFilterDateRange.FormattingEnabled = True
        Me.cboFilterDateRange.Location = New System.Drawing.Point(0, 1)
        Me.cboFilterDateRange.Name = "cboFilterDateRange"
        Me.cboFilterDateRange.Size = New System.Drawing.Size(315, 21)
        Me.cboFilterDateRange.TabIndex = 8
        Me.Panel2.BackColor = System.Drawing.Color.LightGray
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(315, 1)
        Me.Panel2.TabIndex = 9
        Me.uiPanelUsers.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelUsers.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelUsers.FloatingLocation = New System.Drawing.Point(0, 0)
        Me.uiPanelUsers.ImageKey = "panel_Users.bmp"
        Me.uiPanelUsers.InnerContainer = Me.uiPanelUsersContainer
        Me.uiPanelUsers.Location = New System.Drawing.Point(321, 4)
        Me.uiPanelUsers.Name = "uiPanelUsers"
        Me.uiPanelUsers.Size = New System.Drawing.Size(318, 183)
        Me.uiPanelUsers.TabIndex = 4
        Me.uiPanelUsers.Text = "Select Users"
        Me.uiPanelUsersContainer.Controls.Add(Me.GridEX_AvailUsers)
        Me.uiPanelUsersContainer.Controls.Add(Me.cboFilterRecordManager)
        Me.uiPanelUsersContainer.Controls.Add(Me.Panel4)
        Me.uiPanelUsersContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelUsersContainer.Name = "uiPanelUsersContainer"
        Me.uiPanelUsersContainer.Size = New System.Drawing.Size(316, 159)
        Me.uiPanelUsersContainer.TabIndex = 0
        Me.GridEX_AvailUsers.BackColor = System.Drawing.Color.White
        Me.GridEX_AvailUsers.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_AvailUsers.ColumnAutoResize = True
        Me.GridEX_AvailUsers.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEx_AvailUsers_DesignTimeLayout.LayoutString = resources.GetString("GridEX_AvailUsers_DesignTimeLayout.LayoutString")
        Me.GridEX_AvailUsers.DesignTimeLayout = GridEx_AvailUsers_DesignTimeLayout
        Me.GridEX_AvailUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_AvailUsers.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.GridEX_AvailUsers.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_AvailUsers.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_AvailUsers.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_AvailUsers.GroupByBoxVisible = False
        Me.GridEX_AvailUsers.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.Sort
        Me.GridEX_AvailUsers.Location = New System.Drawing.Point(0, 22)
        Me.GridEX_AvailUsers.Name = "GridEX_AvailUsers"
        Me.GridEX_AvailUsers.OfficeCustomColor = System.Drawing.Color.White
        Me.GridEX_AvailUsers.RowFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEX_AvailUsers.ScrollBarWidth = 18
        Me.GridEX_AvailUsers.Size = New System.Drawing.Size(316, 137)
        Me.GridEX_AvailUsers.TabIndex = 5
        Me.GridEX_AvailUsers.VisualStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        Me.GridEX_AvailUsers.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        Me.GridEX_AvailUsers.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        Me.cboFilterRecordManager.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboFilterRecordManager.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboFilterRecordManager.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterRecordManager.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboFilterRecordManager.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboFilterRecordManager.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cboFilterRecordManager.FormattingEnabled = True
        Me.cboFilterRecordManager.Location = New System.Drawing.Point(0, 1)
        Me.cboFilterRecordManager.Name = "cboFilterRecordManager"
        Me.cboFilterRecordManager.Size = New System.Drawing.Size(316, 21)
        Me.cboFilterRecordManager.TabIndex = 10
        Me.Panel4.BackColor = System.Drawing.Color.LightGray
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(316, 1)
        Me.Panel4.TabIndex = 11
        Me.uiPanelCustom1.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelCustom1.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelCustom1.FloatingLocation = New System.Drawing.Point(0, 0)
        Me.uiPanelCustom1.ImageKey = "panel_Types.bmp"
        Me.uiPanelCustom1.InnerContainer = Me.uiPanelCustom1Container
        Me.uiPanelCustom1.Location = New System.Drawing.Point(643, 4)
        Me.uiPanelCustom1.Name = "uiPanelCustom1"
        Me.uiPanelCustom1.Size = New System.Drawing.Size(311, 183)
        Me.uiPanelCustom1.TabIndex = 4
        Me.uiPanelCustom1.Text = "Picklist 1"
        Me.uiPanelCustom1Container.Controls.Add(Me.GridEX_Custom1)
        Me.uiPanelCustom1Container.Controls.Add(Me.cboFilterPickLists1)
        Me.uiPanelCustom1Container.Controls.Add(Me.Panel5)
        Me.uiPanelCustom1Container.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelCustom1Container.Name = "uiPanelCustom1Container"
        Me.uiPanelCustom1Container.Size = New System.Drawing.Size(309, 159)
        Me.uiPanelCustom1Container.TabIndex = 0
        Me.GridEX_Custom1.BackColor = System.Drawing.Color.White
        Me.GridEX_Custom1.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Custom1.ColumnAutoResize = True
        Me.GridEX_Custom1.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_Custom1_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Custom1_DesignTimeLayout.LayoutString")
        Me.GridEX_Custom1.DesignTimeLayout = GridEX_Custom1_DesignTimeLayout
        Me.GridEX_Custom1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Custom1.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.GridEX_Custom1.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Custom1.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_Custom1.GroupByBoxVisible = False
        Me.GridEX_Custom1.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.Sort
        Me.GridEX_Custom1.Location = New System.Drawing.Point(0, 22)
        Me.GridEX_Custom1.Name = "GridEX_Custom1"
        Me.GridEX_Custom1.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEX_Custom1.OfficeCustomColor = System.Drawing.SystemColors.ControlLight
        Me.GridEX_Custom1.RowFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridEX_Custom1.RowFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEX_Custom1.ScrollBarWidth = 18
        Me.GridEX_Custom1.Size = New System.Drawing.Size(309, 137)
        Me.GridEX_Custom1.TabIndex = 6
        Me.GridEX_Custom1.VisualStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        Me.GridEX_Custom1.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        Me.GridEX_Custom1.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        Me.cboFilterPickLists1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboFilterPickLists1.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboFilterPickLists1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterPickLists1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboFilterPickLists1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboFilterPickLists1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cboFilterPickLists1.FormattingEnabled = True
        Me.cboFilterPickLists1.Location = New System.Drawing.Point(0, 1)
        Me.cboFilterPickLists1.Name = "cboFilterPickLists1"
        Me.cboFilterPickLists1.Size = New System.Drawing.Size(309, 21)
        Me.cboFilterPickLists1.TabIndex = 10
        Me.Panel5.BackColor = System.Drawing.Color.LightGray
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(309, 1)
        Me.Panel5.TabIndex = 11
        Me.uiPanelCustom2.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelCustom2.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelCustom2.FloatingLocation = New System.Drawing.Point(0, 0)
        Me.uiPanelCustom2.ImageKey = "panel_Types.bmp"
        Me.uiPanelCustom2.InnerContainer = Me.uiPanelCustom2Container
        Me.uiPanelCustom2.Location = New System.Drawing.Point(958, 4)
        Me.uiPanelCustom2.Name = "uiPanelCustom2"
        Me.uiPanelCustom2.Size = New System.Drawing.Size(315, 183)
        Me.uiPanelCustom2.TabIndex = 4
        Me.uiPanelCustom2.Text = "Picklist 2"
        Me.uiPanelCustom2Container.Controls.Add(Me.GridEX_Custom2)
        Me.uiPanelCustom2Container.Controls.Add(Me.cboFilterPickLists2)
        Me.uiPanelCustom2Container.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelCustom2Container.Name = "uiPanelCustom2Container"
        Me.uiPanelCustom2Container.Size = New System.Drawing.Size(313, 159)
        Me.uiPanelCustom2Container.TabIndex = 0
        Me.GridEX_Custom2.BackColor = System.Drawing.Color.White
        Me.GridEX_Custom2.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Custom2.ColumnAutoResize = True
        Me.GridEX_Custom2.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_Custom2_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Custom2_DesignTimeLayout.LayoutString")
        Me.GridEX_Custom2.DesignTimeLayout = GridEX_Custom2_DesignTimeLayout
        Me.GridEX_Custom2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Custom2.EmptyRows = True
        Me.GridEX_Custom2.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.GridEX_Custom2.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Custom2.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_Custom2.GroupByBoxVisible = False
        Me.GridEX_Custom2.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.Sort
        Me.GridEX_Custom2.Location = New System.Drawing.Point(0, 21)
        Me.GridEX_Custom2.Name = "GridEX_Custom2"
        Me.GridEX_Custom2.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEX_Custom2.OfficeCustomColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GridEX_Custom2.RowFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEX_Custom2.ScrollBarWidth = 18
        Me.GridEX_Custom2.Size = New System.Drawing.Size(313, 138)
        Me.GridEX_Custom2.TabIndex = 7
        Me.GridEX_Custom2.VisualStyle = Janus.Windows.GridEX.VisualStyle.VS2005
        Me.GridEX_Custom2.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        Me.GridEX_Custom2.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        Me.cboFilterPickLists2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboFilterPickLists2.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboFilterPickLists2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFilterPickLists2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboFilterPickLists2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboFilterPickLists2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cboFilterPickLists2.FormattingEnabled = True
        Me.cboFilterPickLists2.Location = New System.Drawing.Point(0, 0)
        Me.cboFilterPickLists2.Name = "cboFilterPickLists2"
        Me.cboFilterPickLists2.Size = New System.Drawing.Size(313, 21)
        Me.cboFilterPickLists2.TabIndex = 14
        Me.uiPanelQuery.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelQuery.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelQuery.FloatingLocation = New System.Drawing.Point(2340, 687)
        Me.uiPanelQuery.ImageKey = "tb_Find.png"
        Me.uiPanelQuery.InnerContainer = Me.uiPanelQueryContainer
        Me.uiPanelQuery.Location = New System.Drawing.Point(1277, 4)
        Me.uiPanelQuery.Name = "uiPanelQuery"
        Me.uiPanelQuery.Size = New System.Drawing.Size(312, 183)
        Me.uiPanelQuery.TabIndex = 4
        Me.uiPanelQuery.Text = "Advanced"
        Me.uiPanelQueryContainer.Controls.Add(Me.pnlQuery)
        Me.uiPanelQueryContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelQueryContainer.Name = "uiPanelQueryContainer"
        Me.uiPanelQueryContainer.Size = New System.Drawing.Size(310, 159)
        Me.uiPanelQueryContainer.TabIndex = 0
        Me.pnlQuery.Controls.Add(Me.GridEX_Queries)
        Me.pnlQuery.Controls.Add(Me.btnManageLookups)
        Me.pnlQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlQuery.Location = New System.Drawing.Point(0, 0)
        Me.pnlQuery.Name = "pnlQuery"
        Me.pnlQuery.Size = New System.Drawing.Size(310, 159)
        Me.pnlQuery.TabIndex = 11
        Me.GridEX_Queries.BackColor = System.Drawing.Color.White
        Me.GridEX_Queries.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_Queries.BuiltInTextsData = resources.GetString("GridEX_Queries.BuiltInTextsData")
        Me.GridEX_Queries.ColumnAutoResize = True
        Me.GridEX_Queries.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_Queries_DesignTimeLayout.LayoutString = resources.GetString("GridEX_Queries_DesignTimeLayout.LayoutString")
        Me.GridEX_Queries.DesignTimeLayout = GridEX_Queries_DesignTimeLayout
        Me.GridEX_Queries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_Queries.FilterRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX_Queries.FocusCellFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Queries.FocusCellFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Queries.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.ForwardDiagonal
        Me.GridEX_Queries.FocusCellFormatStyle.ForeColor = System.Drawing.Color.Black
        Me.GridEX_Queries.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.GridEX_Queries.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_Queries.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_Queries.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_Queries.GroupByBoxFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.GridEX_Queries.GroupByBoxVisible = False
        Me.GridEX_Queries.GroupTotals = Janus.Windows.GridEX.GroupTotals.Always
        Me.GridEX_Queries.HeaderFormatStyle.BackColorGradient = System.Drawing.Color.White
        Me.GridEX_Queries.HeaderFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEX_Queries.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.Sort
        Me.GridEX_Queries.Location = New System.Drawing.Point(0, 24)
        Me.GridEX_Queries.Name = "GridEX_Queries"
        Me.GridEX_Queries.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridEX_Queries.OfficeCustomColor = System.Drawing.Color.White
        Me.GridEX_Queries.SelectedFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Queries.SelectedFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridEX_Queries.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.ForwardDiagonal
        Me.GridEX_Queries.Size = New System.Drawing.Size(310, 135)
        Me.GridEX_Queries.TabIndex = 2
        Me.GridEX_Queries.ThemedAreas = CType(1015, Janus.Windows.GridEX.ThemedArea)
        Me.GridEX_Queries.TotalRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(216, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.GridEX_Queries.VisualStyle = Janus.Windows.GridEX.VisualStyle.Windows7
        Me.GridEX_Queries.VisualStyleAreas.CardsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.GridEX_Queries.VisualStyleAreas.ControlBorderStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.GridEX_Queries.VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.GridEX_Queries.VisualStyleAreas.GroupByBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.GridEX_Queries.VisualStyleAreas.GroupRowsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.GridEX_Queries.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.GridEX_Queries.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        Me.GridEX_Queries.VisualStyleAreas.TreeGliphsStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.btnManageLookups.BackColor = System.Drawing.SystemColors.Control
        Me.btnManageLookups.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnManageLookups.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnManageLookups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnManageLookups.Location = New System.Drawing.Point(0, 0)
        Me.btnManageLookups.Name = "btnManageLookups"
        Me.btnManageLookups.Size = New System.Drawing.Size(310, 24)
        Me.btnManageLookups.TabIndex = 21
        Me.btnManageLookups.Text = "Manage Saved Lookups"
        Me.btnManageLookups.UseVisualStyleBackColor = False
        Me.uiPanelColorRules.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelColorRules.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelColorRules.FloatingLocation = New System.Drawing.Point(999, 674)
        Me.uiPanelColorRules.ImageKey = "panel_Color.bmp"
        Me.uiPanelColorRules.InnerContainer = Me.uiPnlColorRulesContainer
        Me.uiPanelColorRules.Location = New System.Drawing.Point(1593, 4)
        Me.uiPanelColorRules.Name = "uiPanelColorRules"
        Me.uiPanelColorRules.Size = New System.Drawing.Size(316, 183)
        Me.uiPanelColorRules.TabIndex = 4
        Me.uiPanelColorRules.Text = "Color Rules"
        Me.uiPnlColorRulesContainer.Controls.Add(Me.pnlColorRulesFIll)
        Me.uiPnlColorRulesContainer.Controls.Add(Me.pnlColorRulesTop)
        Me.uiPnlColorRulesContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPnlColorRulesContainer.Name = "uiPnlColorRulesContainer"
        Me.uiPnlColorRulesContainer.Size = New System.Drawing.Size(314, 159)
        Me.uiPnlColorRulesContainer.TabIndex = 0
        Me.pnlColorRulesFIll.Controls.Add(Me.GridEX_ColorRules)
        Me.pnlColorRulesFIll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlColorRulesFIll.Location = New System.Drawing.Point(0, 22)
        Me.pnlColorRulesFIll.Name = "pnlColorRulesFIll"
        Me.pnlColorRulesFIll.Size = New System.Drawing.Size(314, 137)
        Me.pnlColorRulesFIll.TabIndex = 5
        Me.GridEX_ColorRules.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_ColorRules.ColumnAutoResize = True
        Me.GridEX_ColorRules.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_ColorRules_DesignTimeLayout.LayoutString = resources.GetString("GridEX_ColorRules_DesignTimeLayout.LayoutString")
        Me.GridEX_ColorRules.DesignTimeLayout = GridEX_ColorRules_DesignTimeLayout
        Me.GridEX_ColorRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX_ColorRules.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridEX_ColorRules.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_ColorRules.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_ColorRules.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX_ColorRules.GroupByBoxVisible = False
        Me.GridEX_ColorRules.Location = New System.Drawing.Point(0, 0)
        Me.GridEX_ColorRules.Name = "GridEX_ColorRules"
        Me.GridEX_ColorRules.RowFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEX_ColorRules.Size = New System.Drawing.Size(314, 137)
        Me.GridEX_ColorRules.TabIndex = 3
        Me.GridEX_ColorRules.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        Me.GridEX_ColorRules.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        Me.pnlColorRulesTop.Controls.Add(Me.uiBtnFontShorter)
        Me.pnlColorRulesTop.Controls.Add(Me.uiBtnFontTaller)
        Me.pnlColorRulesTop.Controls.Add(Me.uiBtnFont)
        Me.pnlColorRulesTop.Controls.Add(Me.uiBtnFontSmaller)
        Me.pnlColorRulesTop.Controls.Add(Me.uiBtnFontLarger)
        Me.pnlColorRulesTop.Controls.Add(Me.Label5)
        Me.pnlColorRulesTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlColorRulesTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlColorRulesTop.Name = "pnlColorRulesTop"
        Me.pnlColorRulesTop.Size = New System.Drawing.Size(314, 22)
        Me.pnlColorRulesTop.TabIndex = 4
        Me.uiBtnFontShorter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnFontShorter.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnFontShorter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnFontShorter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnFontShorter.Location = New System.Drawing.Point(222, 2)
        Me.uiBtnFontShorter.Name = "uiBtnFontShorter"
        Me.uiBtnFontShorter.Size = New System.Drawing.Size(45, 19)
        Me.uiBtnFontShorter.TabIndex = 23
        Me.uiBtnFontShorter.Text = "Shorter"
        Me.uiBtnFontShorter.UseVisualStyleBackColor = False
        Me.uiBtnFontTaller.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnFontTaller.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnFontTaller.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnFontTaller.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnFontTaller.Location = New System.Drawing.Point(178, 2)
        Me.uiBtnFontTaller.Name = "uiBtnFontTaller"
        Me.uiBtnFontTaller.Size = New System.Drawing.Size(45, 19)
        Me.uiBtnFontTaller.TabIndex = 22
        Me.uiBtnFontTaller.Text = "Taller"
        Me.uiBtnFontTaller.UseVisualStyleBackColor = False
        Me.uiBtnFont.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnFont.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnFont.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnFont.Location = New System.Drawing.Point(266, 2)
        Me.uiBtnFont.Name = "uiBtnFont"
        Me.uiBtnFont.Size = New System.Drawing.Size(45, 19)
        Me.uiBtnFont.TabIndex = 21
        Me.uiBtnFont.Text = "Font"
        Me.uiBtnFont.UseVisualStyleBackColor = False
        Me.uiBtnFontSmaller.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnFontSmaller.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnFontSmaller.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnFontSmaller.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnFontSmaller.Location = New System.Drawing.Point(133, 2)
        Me.uiBtnFontSmaller.Name = "uiBtnFontSmaller"
        Me.uiBtnFontSmaller.Size = New System.Drawing.Size(46, 19)
        Me.uiBtnFontSmaller.TabIndex = 20
        Me.uiBtnFontSmaller.Text = "Smaller"
        Me.uiBtnFontSmaller.UseVisualStyleBackColor = False
        Me.uiBtnFontLarger.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnFontLarger.BackColor = System.Drawing.SystemColors.Control
        Me.uiBtnFontLarger.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnFontLarger.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnFontLarger.Location = New System.Drawing.Point(89, 2)
        Me.uiBtnFontLarger.Name = "uiBtnFontLarger"
        Me.uiBtnFontLarger.Size = New System.Drawing.Size(45, 19)
        Me.uiBtnFontLarger.TabIndex = 9
        Me.uiBtnFontLarger.Text = "Larger"
        Me.uiBtnFontLarger.UseVisualStyleBackColor = False
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(1, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 18)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Row Size"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.UiPanelGroupTop.Closed = True
        Me.UiPanelGroupTop.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.Tab
        Me.UiPanelGroupTop.Location = New System.Drawing.Point(0, 28)
        Me.UiPanelGroupTop.Name = "UiPanelGroupTop"
        Me.UiPanelGroupTop.Size = New System.Drawing.Size(1114, 200)
        Me.UiPanelGroupTop.TabIndex = 27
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
        Me.uiPanelPivotContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelPivotContainer.Name = "uiPanelPivotContainer"
        Me.uiPanelPivotContainer.Size = New System.Drawing.Size(555, 196)
        Me.uiPanelPivotContainer.TabIndex = 0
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
        Me.uiPanelChart.Text = "Chart xxxxxx"
        Me.uiPanelChartContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelChartContainer.Name = "uiPanelChartContainer"
        Me.uiPanelChartContainer.Size = New System.Drawing.Size(555, 196)
        Me.uiPanelChartContainer.TabIndex = 0
        Me.UiPanelPreview.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiPanelPreview.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiPanelPreview.InnerContainer = Me.uiPanelPreviewContainer
        Me.UiPanelPreview.Location = New System.Drawing.Point(1573, 36)
        Me.UiPanelPreview.Name = "UiPanelPreview"
        Me.UiPanelPreview.Size = New System.Drawing.Size(336, 227)
        Me.UiPanelPreview.TabIndex = 4
        Me.UiPanelPreview.Text = "Preview"
        Me.UiPanelPreview.Visible = False
        Me.uiPanelPreviewContainer.Controls.Add(Me.pnlPreviewTop)
        Me.uiPanelPreviewContainer.Location = New System.Drawing.Point(5, 1)
        Me.uiPanelPreviewContainer.Name = "uiPanelPreviewContainer"
        Me.uiPanelPreviewContainer.Size = New System.Drawing.Size(330, 225)
        Me.uiPanelPreviewContainer.TabIndex = 0
        Me.pnlPreviewTop.Controls.Add(Me.cboFieldPreviewPanel)
        Me.pnlPreviewTop.Controls.Add(Me.uiBtnClosePreviewPanel)
        Me.pnlPreviewTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPreviewTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlPreviewTop.Name = "pnlPreviewTop"
        Me.pnlPreviewTop.Size = New System.Drawing.Size(330, 24)
        Me.pnlPreviewTop.TabIndex = 9
        Me.cboFieldPreviewPanel.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cboFieldPreviewPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.cboFieldPreviewPanel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFieldPreviewPanel.Location = New System.Drawing.Point(0, 0)
        Me.cboFieldPreviewPanel.Name = "cboFieldPreviewPanel"
        Me.cboFieldPreviewPanel.Size = New System.Drawing.Size(306, 22)
        Me.cboFieldPreviewPanel.TabIndex = 6
        Me.uiBtnClosePreviewPanel.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.uiBtnClosePreviewPanel.Appearance.Options.UseFont = True
        Me.uiBtnClosePreviewPanel.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.uiBtnClosePreviewPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.uiBtnClosePreviewPanel.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.uiBtnClosePreviewPanel.ImageOptions.ImageIndex = 1
        Me.uiBtnClosePreviewPanel.Location = New System.Drawing.Point(306, 0)
        Me.uiBtnClosePreviewPanel.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.uiBtnClosePreviewPanel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiBtnClosePreviewPanel.Name = "uiBtnClosePreviewPanel"
        Me.uiBtnClosePreviewPanel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.uiBtnClosePreviewPanel.Size = New System.Drawing.Size(24, 24)
        Me.uiBtnClosePreviewPanel.TabIndex = 7
        Me.uiBtnClosePreviewPanel.Text = "X"
        Me.ImgPanels_v16.ImageStream = CType(resources.GetObject("ImgPanels_v16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgPanels_v16.TransparentColor = System.Drawing.Color.Magenta
        Me.ImgPanels_v16.Images.SetKeyName(0, "panel_Events.bmp")
        Me.ImgPanels_v16.Images.SetKeyName(1, "panel_Priorities.bmp")
        Me.ImgPanels_v16.Images.SetKeyName(2, "panel_Types.bmp")
        Me.ImgPanels_v16.Images.SetKeyName(3, "panel_Options.bmp")
        Me.ImgPanels_v16.Images.SetKeyName(4, "PullDownTabHorz.bmp")
        Me.ImgPanels_v16.Images.SetKeyName(5, "PullDownTabVert.bmp")
        Me.ImgPanels_v16.Images.SetKeyName(6, "panel_Dates.bmp")
        Me.ImgPanels_v16.Images.SetKeyName(7, "panel_Color.bmp")
        Me.ImgPanels_v16.Images.SetKeyName(8, "PullDown.bmp")
        Me.ImgPanels_v16.Images.SetKeyName(9, "PullUp.bmp")
        Me.ImgPanels_v16.Images.SetKeyName(10, "panel_Users.bmp")
        Me.ImgPanels_v16.Images.SetKeyName(11, "tb_Chart.png")
        Me.ImgPanels_v16.Images.SetKeyName(12, "tb_Pivot.png")
        Me.ImgPanels_v16.Images.SetKeyName(13, "tb_Find.png")
        Me.TimerRefresh.Interval = 750000
        Me.uiPanelSubEntityList.BackColor = System.Drawing.Color.Transparent
        Me.uiPanelSubEntityList.Controls.Add(Me.PopupContainerLookups)
        Me.uiPanelSubEntityList.Controls.Add(Me.PopupContainerDateRange)
        Me.uiPanelSubEntityList.Controls.Add(Me.PopupContainerLayouts)
        Me.uiPanelSubEntityList.Controls.Add(Me.PopupContainerShowFor)
        Me.uiPanelSubEntityList.Controls.Add(Me.pbPullRight)
        Me.uiPanelSubEntityList.Controls.Add(Me.pbPullDown)
        Me.uiPanelSubEntityList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiPanelSubEntityList.Location = New System.Drawing.Point(0, 81)
        Me.uiPanelSubEntityList.Name = "uiPanelSubEntityList"
        Me.uiPanelSubEntityList.Size = New System.Drawing.Size(1573, 146)
        Me.uiPanelSubEntityList.TabIndex = 21
        Me.PopupContainerLookups.Controls.Add(Me.lstLookups)
        Me.PopupContainerLookups.Location = New System.Drawing.Point(948, 22)
        Me.PopupContainerLookups.Margin = New System.Windows.Forms.Padding(0)
        Me.PopupContainerLookups.Name = "PopupContainerLookups"
        Me.PopupContainerLookups.Size = New System.Drawing.Size(150, 101)
        Me.PopupContainerLookups.TabIndex = 34
        Me.lstLookups.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lstLookups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLookups.HotTrackItems = True
        Me.lstLookups.Items.AddRange(New Object() {"All", "Contact", "Company", "Group", "Opportunity"})
        Me.lstLookups.Location = New System.Drawing.Point(0, 0)
        Me.lstLookups.LookAndFeel.SkinName = "Black"
        Me.lstLookups.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.lstLookups.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lstLookups.Name = "lstLookups"
        Me.lstLookups.Size = New System.Drawing.Size(150, 101)
        Me.lstLookups.TabIndex = 5
        Me.PopupContainerDateRange.Controls.Add(Me.lstDateRanges)
        Me.PopupContainerDateRange.Controls.Add(Me.Panel17)
        Me.PopupContainerDateRange.Location = New System.Drawing.Point(510, 22)
        Me.PopupContainerDateRange.Name = "PopupContainerDateRange"
        Me.PopupContainerDateRange.Size = New System.Drawing.Size(150, 160)
        Me.PopupContainerDateRange.TabIndex = 33
        Me.lstDateRanges.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lstDateRanges.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDateRanges.HotTrackItems = True
        Me.lstDateRanges.Items.AddRange(New Object() {"All dates", "Today", "Tomorrow", "..."})
        Me.lstDateRanges.Location = New System.Drawing.Point(0, 0)
        Me.lstDateRanges.LookAndFeel.SkinName = "Black"
        Me.lstDateRanges.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.lstDateRanges.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lstDateRanges.Name = "lstDateRanges"
        Me.lstDateRanges.Size = New System.Drawing.Size(150, 136)
        Me.lstDateRanges.TabIndex = 5
        Me.Panel17.Controls.Add(Me.uiBtnCustomDateRange)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel17.Location = New System.Drawing.Point(0, 136)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(150, 24)
        Me.Panel17.TabIndex = 2
        Me.uiBtnCustomDateRange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uiBtnCustomDateRange.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiBtnCustomDateRange.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uiBtnCustomDateRange.Location = New System.Drawing.Point(0, 0)
        Me.uiBtnCustomDateRange.Name = "uiBtnCustomDateRange"
        Me.uiBtnCustomDateRange.Size = New System.Drawing.Size(150, 24)
        Me.uiBtnCustomDateRange.TabIndex = 0
        Me.uiBtnCustomDateRange.Text = "Custom Range"
        Me.uiBtnCustomDateRange.UseVisualStyleBackColor = True
        Me.PopupContainerLayouts.Controls.Add(Me.lstLayouts)
        Me.PopupContainerLayouts.Controls.Add(Me.Panel16)
        Me.PopupContainerLayouts.Location = New System.Drawing.Point(750, 20)
        Me.PopupContainerLayouts.Margin = New System.Windows.Forms.Padding(0)
        Me.PopupContainerLayouts.Name = "PopupContainerLayouts"
        Me.PopupContainerLayouts.Size = New System.Drawing.Size(150, 220)
        Me.PopupContainerLayouts.TabIndex = 32
        Me.lstLayouts.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lstLayouts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLayouts.HotTrackItems = True
        Me.lstLayouts.Items.AddRange(New Object() {"Layout 1", "Layout 2", "Layout 3", "..."})
        Me.lstLayouts.Location = New System.Drawing.Point(0, 0)
        Me.lstLayouts.LookAndFeel.SkinName = "Black"
        Me.lstLayouts.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.lstLayouts.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lstLayouts.Name = "lstLayouts"
        Me.lstLayouts.Size = New System.Drawing.Size(150, 196)
        Me.lstLayouts.TabIndex = 5
        Me.Panel16.Controls.Add(Me.uiBtnCustomizeColumns)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel16.Location = New System.Drawing.Point(0, 196)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(150, 24)
        Me.Panel16.TabIndex = 2
        Me.uiBtnCustomizeColumns.Dock = System.Windows.Forms.DockStyle.Fill
    End Sub
End Class
