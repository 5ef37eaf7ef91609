<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        components = New ComponentModel.Container()
        Dim GridEX_AvailUsers_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Dim GridEx_Users_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.GridEX_AvailUsers = New Janus.Windows.GridEX.GridEX()
        Me.GridEx_Users = New Janus.Windows.GridEX.GridEX()
        Me.UIPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.UiPanelGroupBottom = New Janus.Windows.UI.Dock.UIPanelGroup()
        Me.uiPanelDates = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelDatesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelUsers = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelUsersContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelCustom1 = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelCustom1Container = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelCustom2 = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelCustom2Container = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelQuery = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelQueryContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelColorRules = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelColorRulesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.UiPanelGroupTop = New Janus.Windows.UI.Dock.UIPanelGroup()
        Me.uiPanelPivot = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelPivotContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelChart = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelChartContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.UiPanelPreview = New Janus.Windows.UI.Dock.UIPanel()
        Me.UiPanelPreviewContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.BarAndDockingController1 = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        CType(Me.GridEX_AvailUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEx_Users, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UIPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UiPanelGroupBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiPanelGroupBottom.SuspendLayout()
        CType(Me.uiPanelDates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelDates.SuspendLayout()
        Me.uiPanelDatesContainer.SuspendLayout()
        CType(Me.uiPanelUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelUsers.SuspendLayout()
        CType(Me.uiPanelCustom1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelCustom1.SuspendLayout()
        CType(Me.uiPanelCustom2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelCustom2.SuspendLayout()
        CType(Me.uiPanelQuery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelQuery.SuspendLayout()
        CType(Me.uiPanelColorRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelColorRules.SuspendLayout()
        CType(Me.UiPanelGroupTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiPanelGroupTop.SuspendLayout()
        CType(Me.uiPanelPivot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelPivot.SuspendLayout()
        CType(Me.uiPanelChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelChart.SuspendLayout()
        CType(Me.UiPanelPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UiPanelPreview.SuspendLayout()
        Me.UiPanelPreviewContainer.SuspendLayout()
        CType(Me.BarAndDockingController1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridEX_AvailUsers
        '
        Me.GridEX_AvailUsers.AcceptsEscape = False
        Me.GridEX_AvailUsers.BackColor = System.Drawing.Color.White
        Me.GridEX_AvailUsers.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX_AvailUsers.ColumnAutoResize = True
        Me.GridEX_AvailUsers.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEX_AvailUsers_DesignTimeLayout.LayoutString = resources.GetString("GridEX_AvailUsers_DesignTimeLayout.LayoutString")
        Me.GridEX_AvailUsers.DesignTimeLayout = GridEX_AvailUsers_DesignTimeLayout
        Me.GridEX_AvailUsers.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.GridEX_AvailUsers.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEX_AvailUsers.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEX_AvailUsers.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX_AvailUsers.GroupByBoxVisible = False
        Me.GridEX_AvailUsers.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridEX_AvailUsers.Location = New System.Drawing.Point(11, 19)
        Me.GridEX_AvailUsers.Name = "GridEX_AvailUsers"
        Me.GridEX_AvailUsers.OfficeCustomColor = System.Drawing.Color.White
        Me.GridEX_AvailUsers.RowFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEX_AvailUsers.ScrollBarWidth = 18
        Me.GridEX_AvailUsers.Size = New System.Drawing.Size(129, 129)
        Me.GridEX_AvailUsers.TabIndex = 10
        Me.GridEX_AvailUsers.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.GridEX_AvailUsers.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        Me.GridEX_AvailUsers.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'GridEx_Users
        '
        Me.GridEx_Users.AcceptsEscape = False
        Me.GridEx_Users.BackColor = System.Drawing.Color.White
        Me.GridEx_Users.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEx_Users.ColumnAutoResize = True
        Me.GridEx_Users.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        GridEx_Users_DesignTimeLayout.LayoutString = resources.GetString("GridEx_Users_DesignTimeLayout.LayoutString")
        Me.GridEx_Users.DesignTimeLayout = GridEx_Users_DesignTimeLayout
        Me.GridEx_Users.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.GridEx_Users.GridLineColor = System.Drawing.SystemColors.ActiveBorder
        Me.GridEx_Users.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridEx_Users.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEx_Users.GroupByBoxVisible = False
        Me.GridEx_Users.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridEx_Users.Location = New System.Drawing.Point(157, 49)
        Me.GridEx_Users.Name = "GridEx_Users"
        Me.GridEx_Users.OfficeCustomColor = System.Drawing.Color.White
        Me.GridEx_Users.RowFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GridEx_Users.ScrollBarWidth = 18
        Me.GridEx_Users.Size = New System.Drawing.Size(129, 129)
        Me.GridEx_Users.TabIndex = 9
        Me.GridEx_Users.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        Me.GridEx_Users.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'UIPanelManager1
        '
        Me.UIPanelManager1.BackColorAutoHideStrip = System.Drawing.Color.Black
        Me.UIPanelManager1.BackColorGradientAutoHideStrip = System.Drawing.Color.Black
        Me.UIPanelManager1.BackColorGradientResizeBar = System.Drawing.Color.Black
        Me.UIPanelManager1.BackColorGradientSplitter = System.Drawing.Color.Black
        Me.UIPanelManager1.BackColorResizeBar = System.Drawing.Color.Black
        Me.UIPanelManager1.BackColorSplitter = System.Drawing.Color.Black
        Me.UIPanelManager1.ContainerControl = Me
        Me.UIPanelManager1.DefaultPanelSettings.BorderCaption = False
        Me.UIPanelManager1.DefaultPanelSettings.BorderPanelColor = System.Drawing.Color.LightGray
        Me.UIPanelManager1.DefaultPanelSettings.CaptionDoubleClickAction = Janus.Windows.UI.Dock.CaptionDoubleClickAction.MinimizeRestore
        Me.UIPanelManager1.DefaultPanelSettings.CloseButtonVisible = False
        Me.UIPanelManager1.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Silver
        Me.UIPanelManager1.OfficeCustomColor = System.Drawing.Color.White
        Me.UIPanelManager1.PanelPadding.Bottom = 0
        Me.UIPanelManager1.PanelPadding.Left = 0
        Me.UIPanelManager1.PanelPadding.Right = 0
        Me.UIPanelManager1.PanelPadding.Top = 0
        Me.UIPanelManager1.TabbedMdiSettings.BorderColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.UIPanelManager1.TabStripFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.UIPanelManager1.TabStripFormatStyle.BackColorGradient = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.UIPanelManager1.UseCompatibleTextRendering = True
        Me.UIPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        '
        'UiPanelGroupBottom
        '
        Me.UiPanelGroupBottom.Id = New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e")
        Me.uiPanelDates.Id = New System.Guid("8682b226-4bfa-4a80-95be-74f010dc267e")
        Me.UiPanelGroupBottom.Panels.Add(Me.uiPanelDates)
        Me.uiPanelUsers.Id = New System.Guid("04ab905a-4b99-47e7-805f-04301fc74a2b")
        Me.UiPanelGroupBottom.Panels.Add(Me.uiPanelUsers)
        Me.uiPanelCustom1.Id = New System.Guid("824b82a7-dc25-4671-bfa8-027f476e0f81")
        Me.UiPanelGroupBottom.Panels.Add(Me.uiPanelCustom1)
        Me.uiPanelCustom2.Id = New System.Guid("0bbc3e0b-efa5-47eb-abed-0df2872b921a")
        Me.UiPanelGroupBottom.Panels.Add(Me.uiPanelCustom2)
        Me.uiPanelQuery.Id = New System.Guid("bc416066-80d3-44ac-a863-bd25a51c4da4")
        Me.UiPanelGroupBottom.Panels.Add(Me.uiPanelQuery)
        Me.uiPanelColorRules.Id = New System.Guid("cbf98c52-55b4-4295-a680-8730c054c8a4")
        Me.UiPanelGroupBottom.Panels.Add(Me.uiPanelColorRules)
        Me.UIPanelManager1.Panels.Add(Me.UiPanelGroupBottom)
        Me.UiPanelGroupTop.Id = New System.Guid("671e51a3-edd6-45b2-b207-aa316390b398")
        Me.uiPanelPivot.Id = New System.Guid("ed90a71c-7e36-40a3-bd40-e31a3f08510b")
        Me.UiPanelGroupTop.Panels.Add(Me.uiPanelPivot)
        Me.uiPanelChart.Id = New System.Guid("6015501f-e950-4d6f-b48b-e4f901fbe37a")
        Me.UiPanelGroupTop.Panels.Add(Me.uiPanelChart)
        Me.UIPanelManager1.Panels.Add(Me.UiPanelGroupTop)
        Me.UiPanelPreview.Id = New System.Guid("56b462af-4d11-496f-bc59-3515a9b51f69")
        Me.UIPanelManager1.Panels.Add(Me.UiPanelPreview)
        Me.UIPanelManager1.BeginPanelInfo()
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), CType(1, Janus.Windows.UI.Dock.PanelGroupStyle), CType(2, Janus.Windows.UI.Dock.PanelDockStyle), False, New System.Drawing.Size(800, 187), True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("8682b226-4bfa-4a80-95be-74f010dc267e"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 281, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("04ab905a-4b99-47e7-805f-04301fc74a2b"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 282, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("824b82a7-dc25-4671-bfa8-027f476e0f81"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 276, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("0bbc3e0b-efa5-47eb-abed-0df2872b921a"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 280, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("bc416066-80d3-44ac-a863-bd25a51c4da4"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 278, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("cbf98c52-55b4-4295-a680-8730c054c8a4"), New System.Guid("9df4ce4b-a26e-45ef-b2c7-14786cf1196e"), 281, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("671e51a3-edd6-45b2-b207-aa316390b398"), CType(1, Janus.Windows.UI.Dock.PanelGroupStyle), CType(1, Janus.Windows.UI.Dock.PanelDockStyle), False, New System.Drawing.Size(1114, 200), True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("ed90a71c-7e36-40a3-bd40-e31a3f08510b"), New System.Guid("671e51a3-edd6-45b2-b207-aa316390b398"), 508, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("6015501f-e950-4d6f-b48b-e4f901fbe37a"), New System.Guid("671e51a3-edd6-45b2-b207-aa316390b398"), 508, True)
        Me.UIPanelManager1.AddDockPanelInfo(New System.Guid("56b462af-4d11-496f-bc59-3515a9b51f69"), CType(3, Janus.Windows.UI.Dock.PanelDockStyle), New System.Drawing.Size(336, 263), True)
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("500f5409-9649-48c3-a902-95f13efa84ba"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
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
        Me.UIPanelManager1.AddFloatingPanelInfo(New System.Guid("56b462af-4d11-496f-bc59-3515a9b51f69"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UIPanelManager1.EndPanelInfo()
        '
        'UiPanelGroupBottom
        '
        Me.UiPanelGroupBottom.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.UiPanelGroupBottom.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.UiPanelGroupBottom.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.Tabbed
        Me.UiPanelGroupBottom.Location = New System.Drawing.Point(0, 263)
        Me.UiPanelGroupBottom.Name = "UiPanelGroupBottom"
        Me.UiPanelGroupBottom.Size = New System.Drawing.Size(800, 187)
        Me.UiPanelGroupBottom.TabIndex = 15
        '
        'uiPanelDates
        '
        Me.uiPanelDates.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelDates.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelDates.FloatingLocation = New System.Drawing.Point(0, 0)
        Me.uiPanelDates.ImageKey = "panel_Dates.bmp"
        Me.uiPanelDates.InnerContainer = Me.uiPanelDatesContainer
        Me.uiPanelDates.Location = New System.Drawing.Point(0, 4)
        Me.uiPanelDates.Name = "uiPanelDates"
        Me.uiPanelDates.Size = New System.Drawing.Size(131, 183)
        Me.uiPanelDates.TabIndex = 0
        Me.uiPanelDates.Text = "Date Range"
        '
        'uiPanelDatesContainer
        '
        Me.uiPanelDatesContainer.Controls.Add(Me.GridEX_AvailUsers)
        Me.uiPanelDatesContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelDatesContainer.Name = "uiPanelDatesContainer"
        Me.uiPanelDatesContainer.Size = New System.Drawing.Size(129, 159)
        Me.uiPanelDatesContainer.TabIndex = 0
        '
        'uiPanelUsers
        '
        Me.uiPanelUsers.BackColor = System.Drawing.Color.Black
        Me.uiPanelUsers.CaptionFormatStyle.BackColor = System.Drawing.Color.Green
        Me.uiPanelUsers.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelUsers.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelUsers.FloatingLocation = New System.Drawing.Point(0, 0)
        Me.uiPanelUsers.ImageKey = "panel_Users.bmp"
        Me.uiPanelUsers.InnerContainer = Me.uiPanelUsersContainer
        Me.uiPanelUsers.Location = New System.Drawing.Point(135, 4)
        Me.uiPanelUsers.Name = "uiPanelUsers"
        Me.uiPanelUsers.Size = New System.Drawing.Size(132, 183)
        Me.uiPanelUsers.TabIndex = 1
        Me.uiPanelUsers.Text = "Select Users"
        '
        'uiPanelUsersContainer
        '
        Me.uiPanelUsersContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelUsersContainer.Name = "uiPanelUsersContainer"
        Me.uiPanelUsersContainer.Size = New System.Drawing.Size(130, 159)
        Me.uiPanelUsersContainer.TabIndex = 0
        '
        'uiPanelCustom1
        '
        Me.uiPanelCustom1.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelCustom1.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelCustom1.FloatingLocation = New System.Drawing.Point(0, 0)
        Me.uiPanelCustom1.ImageKey = "panel_Types.bmp"
        Me.uiPanelCustom1.InnerContainer = Me.uiPanelCustom1Container
        Me.uiPanelCustom1.Location = New System.Drawing.Point(271, 4)
        Me.uiPanelCustom1.Name = "uiPanelCustom1"
        Me.uiPanelCustom1.Size = New System.Drawing.Size(128, 183)
        Me.uiPanelCustom1.TabIndex = 2
        Me.uiPanelCustom1.Text = "Picklist 1"
        '
        'uiPanelCustom1Container
        '
        Me.uiPanelCustom1Container.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelCustom1Container.Name = "uiPanelCustom1Container"
        Me.uiPanelCustom1Container.Size = New System.Drawing.Size(126, 159)
        Me.uiPanelCustom1Container.TabIndex = 0
        '
        'uiPanelCustom2
        '
        Me.uiPanelCustom2.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelCustom2.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelCustom2.FloatingLocation = New System.Drawing.Point(0, 0)
        Me.uiPanelCustom2.ImageKey = "panel_Types.bmp"
        Me.uiPanelCustom2.InnerContainer = Me.uiPanelCustom2Container
        Me.uiPanelCustom2.Location = New System.Drawing.Point(403, 4)
        Me.uiPanelCustom2.Name = "uiPanelCustom2"
        Me.uiPanelCustom2.Size = New System.Drawing.Size(130, 183)
        Me.uiPanelCustom2.TabIndex = 3
        Me.uiPanelCustom2.Text = "Picklist 2"
        '
        'uiPanelCustom2Container
        '
        Me.uiPanelCustom2Container.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelCustom2Container.Name = "uiPanelCustom2Container"
        Me.uiPanelCustom2Container.Size = New System.Drawing.Size(128, 159)
        Me.uiPanelCustom2Container.TabIndex = 0
        '
        'uiPanelQuery
        '
        Me.uiPanelQuery.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelQuery.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelQuery.FloatingLocation = New System.Drawing.Point(2340, 687)
        Me.uiPanelQuery.ImageKey = "tb_Find.png"
        Me.uiPanelQuery.InnerContainer = Me.uiPanelQueryContainer
        Me.uiPanelQuery.Location = New System.Drawing.Point(537, 4)
        Me.uiPanelQuery.Name = "uiPanelQuery"
        Me.uiPanelQuery.Size = New System.Drawing.Size(129, 183)
        Me.uiPanelQuery.TabIndex = 4
        Me.uiPanelQuery.Text = "Advanced"
        '
        'uiPanelQueryContainer
        '
        Me.uiPanelQueryContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelQueryContainer.Name = "uiPanelQueryContainer"
        Me.uiPanelQueryContainer.Size = New System.Drawing.Size(127, 159)
        Me.uiPanelQueryContainer.TabIndex = 0
        '
        'uiPanelColorRules
        '
        Me.uiPanelColorRules.CaptionFormatStyle.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.uiPanelColorRules.CaptionFormatStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.uiPanelColorRules.FloatingLocation = New System.Drawing.Point(999, 674)
        Me.uiPanelColorRules.ImageKey = "panel_Color.bmp"
        Me.uiPanelColorRules.InnerContainer = Me.uiPanelColorRulesContainer
        Me.uiPanelColorRules.Location = New System.Drawing.Point(670, 4)
        Me.uiPanelColorRules.Name = "uiPanelColorRules"
        Me.uiPanelColorRules.Size = New System.Drawing.Size(130, 183)
        Me.uiPanelColorRules.TabIndex = 5
        Me.uiPanelColorRules.Text = "Color Rules"
        '
        'uiPanelColorRulesContainer
        '
        Me.uiPanelColorRulesContainer.Location = New System.Drawing.Point(1, 23)
        Me.uiPanelColorRulesContainer.Name = "uiPanelColorRulesContainer"
        Me.uiPanelColorRulesContainer.Size = New System.Drawing.Size(128, 159)
        Me.uiPanelColorRulesContainer.TabIndex = 0
        '
        'UiPanelGroupTop
        '
        Me.UiPanelGroupTop.Closed = True
        Me.UiPanelGroupTop.GroupStyle = Janus.Windows.UI.Dock.PanelGroupStyle.Tabbed
        Me.UiPanelGroupTop.Location = New System.Drawing.Point(0, 0)
        Me.UiPanelGroupTop.Name = "UiPanelGroupTop"
        Me.UiPanelGroupTop.Size = New System.Drawing.Size(1114, 200)
        Me.UiPanelGroupTop.TabIndex = 16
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
        Me.uiPanelPivot.Size = New System.Drawing.Size(200, 200)
        Me.uiPanelPivot.TabIndex = 0
        Me.uiPanelPivot.Text = "Pivot"
        Me.uiPanelPivot.Visible = False
        '
        'uiPanelPivotContainer
        '
        Me.uiPanelPivotContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelPivotContainer.Name = "uiPanelPivotContainer"
        Me.uiPanelPivotContainer.Size = New System.Drawing.Size(200, 200)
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
        Me.uiPanelChart.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelChart.Name = "uiPanelChart"
        Me.uiPanelChart.Size = New System.Drawing.Size(200, 200)
        Me.uiPanelChart.TabIndex = 1
        Me.uiPanelChart.Text = "Chart xxxxxx"
        Me.uiPanelChart.Visible = False
        '
        'uiPanelChartContainer
        '
        Me.uiPanelChartContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelChartContainer.Name = "uiPanelChartContainer"
        Me.uiPanelChartContainer.Size = New System.Drawing.Size(200, 200)
        Me.uiPanelChartContainer.TabIndex = 0
        '
        'UiPanelPreview
        '
        Me.UiPanelPreview.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiPanelPreview.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.UiPanelPreview.InnerContainer = Me.UiPanelPreviewContainer
        Me.UiPanelPreview.Location = New System.Drawing.Point(464, 0)
        Me.UiPanelPreview.Name = "UiPanelPreview"
        Me.UiPanelPreview.Size = New System.Drawing.Size(336, 263)
        Me.UiPanelPreview.TabIndex = 17
        Me.UiPanelPreview.Text = "Preview"
        '
        'UiPanelPreviewContainer
        '
        Me.UiPanelPreviewContainer.Controls.Add(Me.GridEx_Users)
        Me.UiPanelPreviewContainer.Location = New System.Drawing.Point(5, 1)
        Me.UiPanelPreviewContainer.Name = "UiPanelPreviewContainer"
        Me.UiPanelPreviewContainer.Size = New System.Drawing.Size(330, 261)
        Me.UiPanelPreviewContainer.TabIndex = 0
        '
        'BarAndDockingController1
        '
        Me.BarAndDockingController1.AppearancesBar.BarAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BarAndDockingController1.AppearancesBar.BarAppearance.Normal.Options.UseBackColor = True
        Me.BarAndDockingController1.PaintStyleName = "OfficeXP"
        Me.BarAndDockingController1.PropertiesBar.AllowLinkLighting = True
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.UiPanelPreview)
        Me.Controls.Add(Me.UiPanelGroupTop)
        Me.Controls.Add(Me.UiPanelGroupBottom)
        Me.Name = "Form2"
        Me.Text = "Form2"
        CType(Me.GridEX_AvailUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEx_Users, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UIPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiPanelGroupBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiPanelGroupBottom.ResumeLayout(False)
        CType(Me.uiPanelDates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelDates.ResumeLayout(False)
        Me.uiPanelDatesContainer.ResumeLayout(False)
        CType(Me.uiPanelUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelUsers.ResumeLayout(False)
        CType(Me.uiPanelCustom1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelCustom1.ResumeLayout(False)
        CType(Me.uiPanelCustom2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelCustom2.ResumeLayout(False)
        CType(Me.uiPanelQuery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelQuery.ResumeLayout(False)
        CType(Me.uiPanelColorRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelColorRules.ResumeLayout(False)
        CType(Me.UiPanelGroupTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiPanelGroupTop.ResumeLayout(False)
        CType(Me.uiPanelPivot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelPivot.ResumeLayout(False)
        CType(Me.uiPanelChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelChart.ResumeLayout(False)
        CType(Me.UiPanelPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiPanelPreview.ResumeLayout(False)
        Me.UiPanelPreviewContainer.ResumeLayout(False)
        CType(Me.BarAndDockingController1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridEX_AvailUsers As Janus.Windows.GridEX.GridEX
    Friend WithEvents GridEx_Users As Janus.Windows.GridEX.GridEX
    Friend WithEvents UIPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
    Friend WithEvents BarAndDockingController1 As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents UiPanelPreview As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents UiPanelPreviewContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents UiPanelGroupTop As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents UiPanelGroupBottom As Janus.Windows.UI.Dock.UIPanelGroup
    Friend WithEvents uiPanelDates As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelDatesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelUsers As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelUsersContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelCustom1 As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelCustom1Container As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelCustom2 As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelCustom2Container As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelQuery As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelQueryContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelColorRules As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelColorRulesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelPivot As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelPivotContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelChart As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelChartContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
End Class
