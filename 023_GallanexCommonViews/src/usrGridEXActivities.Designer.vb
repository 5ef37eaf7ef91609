<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrGridEXActivities
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GridExActivities As Janus.Windows.GridEX.GridEX
    Friend WithEvents imgGridEx As System.Windows.Forms.ImageList
    Friend WithEvents rtfControl As System.Windows.Forms.RichTextBox
    Friend WithEvents UiPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
    Friend WithEvents uiPanelActivities As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelActivitiesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelGraph As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelGraphContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelFilter As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelFilterContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents FilterEditor1 As Janus.Windows.FilterEditor.FilterEditor
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridExActivities_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrGridEXActivities))
        Me.GridExActivities = New Janus.Windows.GridEX.GridEX()
        Me.imgGridEx = New System.Windows.Forms.ImageList(Me.components)
        Me.rtfControl = New System.Windows.Forms.RichTextBox()
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.uiPanelFilter = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelFilterContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.FilterEditor1 = New Janus.Windows.FilterEditor.FilterEditor()
        Me.uiPanelGraph = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelGraphContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelActivities = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelActivitiesContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelFilter.SuspendLayout()
        Me.uiPanelFilterContainer.SuspendLayout()
        Me.uiPanelGraph.SuspendLayout()
        Me.uiPanelActivities.SuspendLayout()
        Me.uiPanelActivitiesContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridExActivities
        '
        Me.GridExActivities.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridExActivities.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridExActivities.BackColor = System.Drawing.Color.White
        Me.GridExActivities.BlendColor = System.Drawing.Color.White
        Me.GridExActivities.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridExActivities.ColumnAutoResize = True
        GridExActivities_DesignTimeLayout.LayoutString = resources.GetString("GridExActivities_DesignTimeLayout.LayoutString")
        Me.GridExActivities.DesignTimeLayout = GridExActivities_DesignTimeLayout
        Me.GridExActivities.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridExActivities.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridExActivities.FocusCellFormatStyle.BackColorGradient = System.Drawing.SystemColors.Highlight
        Me.GridExActivities.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridExActivities.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GridExActivities.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
        Me.GridExActivities.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridExActivities.GroupByBoxFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridExActivities.GroupByBoxFormatStyle.BackColorGradient = System.Drawing.Color.Yellow
        Me.GridExActivities.GroupByBoxInfoFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridExActivities.GroupByBoxInfoFormatStyle.BackColorGradient = System.Drawing.Color.Yellow
        Me.GridExActivities.GroupByBoxVisible = False
        Me.GridExActivities.GroupRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridExActivities.GroupRowFormatStyle.BackColorGradient = System.Drawing.Color.Yellow
        Me.GridExActivities.HeaderFormatStyle.BackColorGradient = System.Drawing.Color.LightYellow
        Me.GridExActivities.HideSelection = Janus.Windows.GridEX.HideSelection.ExcludingGroupBox
        Me.GridExActivities.ImageList = Me.imgGridEx
        Me.GridExActivities.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridExActivities.Location = New System.Drawing.Point(0, 0)
        Me.GridExActivities.Name = "GridExActivities"
        Me.GridExActivities.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Custom
        Me.GridExActivities.OfficeCustomColor = System.Drawing.Color.White
        Me.GridExActivities.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical
        Me.GridExActivities.SelectedInactiveFormatStyle.BackColor = System.Drawing.Color.Empty
        Me.GridExActivities.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridExActivities.Size = New System.Drawing.Size(805, 473)
        Me.GridExActivities.TabIndex = 9
        Me.GridExActivities.TotalRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridExActivities.TotalRowPosition = Janus.Windows.GridEX.TotalRowPosition.BottomFixed
        Me.GridExActivities.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'imgGridEx
        '
        Me.imgGridEx.ImageStream = CType(resources.GetObject("imgGridEx.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgGridEx.TransparentColor = System.Drawing.Color.Magenta
        Me.imgGridEx.Images.SetKeyName(0, "")
        Me.imgGridEx.Images.SetKeyName(1, "")
        Me.imgGridEx.Images.SetKeyName(2, "")
        Me.imgGridEx.Images.SetKeyName(3, "")
        Me.imgGridEx.Images.SetKeyName(4, "")
        Me.imgGridEx.Images.SetKeyName(5, "")
        Me.imgGridEx.Images.SetKeyName(6, "")
        '
        'rtfControl
        '
        Me.rtfControl.Location = New System.Drawing.Point(534, 91)
        Me.rtfControl.Name = "rtfControl"
        Me.rtfControl.Size = New System.Drawing.Size(80, 56)
        Me.rtfControl.TabIndex = 16
        Me.rtfControl.Text = "RichTextBox1"
        Me.rtfControl.Visible = False
        '
        'UiPanelManager1
        '
        Me.UiPanelManager1.ContainerControl = Me
        Me.UiPanelManager1.PanelPadding.Bottom = 0
        Me.UiPanelManager1.PanelPadding.Left = 0
        Me.UiPanelManager1.PanelPadding.Right = 0
        Me.UiPanelManager1.PanelPadding.Top = 0
        Me.UiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        Me.uiPanelFilter.Id = New System.Guid("6870f68b-7b3a-48ce-992e-3e9dc8819af6")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelFilter)
        Me.uiPanelGraph.Id = New System.Guid("3b732694-f62a-4b29-a3af-8562acfaa7fd")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelGraph)
        Me.uiPanelActivities.Id = New System.Guid("b0423492-efa5-4df2-94ab-43ec5b9d17a9")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelActivities)
        Me.UiPanelManager1.BeginPanelInfo()
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("b0423492-efa5-4df2-94ab-43ec5b9d17a9"), Janus.Windows.UI.Dock.PanelDockStyle.Fill, New System.Drawing.Size(805, 473), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("6870f68b-7b3a-48ce-992e-3e9dc8819af6"), Janus.Windows.UI.Dock.PanelDockStyle.Top, New System.Drawing.Size(861, 54), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("3b732694-f62a-4b29-a3af-8562acfaa7fd"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, New System.Drawing.Size(861, 141), True)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("b0423492-efa5-4df2-94ab-43ec5b9d17a9"), New System.Drawing.Point(441, 366), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("6870f68b-7b3a-48ce-992e-3e9dc8819af6"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("3b732694-f62a-4b29-a3af-8562acfaa7fd"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.EndPanelInfo()
        '
        'uiPanelFilter
        '
        Me.uiPanelFilter.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelFilter.AllowPanelDrop = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelFilter.AllowResize = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelFilter.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelFilter.BorderCaption = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelFilter.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelFilter.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelFilter.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelFilter.Closed = True
        Me.uiPanelFilter.InnerContainer = Me.uiPanelFilterContainer
        Me.uiPanelFilter.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelFilter.Name = "uiPanelFilter"
        Me.uiPanelFilter.Size = New System.Drawing.Size(861, 54)
        Me.uiPanelFilter.TabIndex = 4
        Me.uiPanelFilter.Text = "Filter Criteria"
        '
        'uiPanelFilterContainer
        '
        Me.uiPanelFilterContainer.Controls.Add(Me.FilterEditor1)
        Me.uiPanelFilterContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelFilterContainer.Name = "uiPanelFilterContainer"
        Me.uiPanelFilterContainer.Size = New System.Drawing.Size(861, 50)
        Me.uiPanelFilterContainer.TabIndex = 0
        '
        'FilterEditor1
        '
        Me.FilterEditor1.AllowFilterByFieldValue = True
        Me.FilterEditor1.AllowNegateRootCondition = True
        Me.FilterEditor1.AutoApply = True
        Me.FilterEditor1.AutomaticHeightResize = True
        Me.FilterEditor1.AvailableConditionOperators = CType((((((((((((((((((Janus.Windows.FilterEditor.AvailableConditionOperators.EqualTo Or Janus.Windows.FilterEditor.AvailableConditionOperators.GreaterThan) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.GreaterThanOrEqualTo) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.LessThan) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.LessThanOrEqualTo) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.NotEqualTo) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.Between) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.NotBetween) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.Like) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.NotLike) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.BeginsWith) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.NotBeginWith) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.EndsWith) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.NotEndsWith) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.Contains) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.NotContains) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.In) _
            Or Janus.Windows.FilterEditor.AvailableConditionOperators.NotIn), Janus.Windows.FilterEditor.AvailableConditionOperators)
        Me.FilterEditor1.BackColor = System.Drawing.SystemColors.Info
        Me.FilterEditor1.DefaultConditionOperator = Janus.Data.ConditionOperator.Contains
        Me.FilterEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterEditor1.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.UseFormatStyle
        Me.FilterEditor1.Location = New System.Drawing.Point(0, 0)
        Me.FilterEditor1.Margin = New System.Windows.Forms.Padding(0)
        Me.FilterEditor1.MinSize = New System.Drawing.Size(266, 45)
        Me.FilterEditor1.Name = "FilterEditor1"
        Me.FilterEditor1.ScrollMode = Janus.Windows.UI.Dock.ScrollMode.Automatic
        Me.FilterEditor1.ScrollStep = 15
        Me.FilterEditor1.Size = New System.Drawing.Size(861, 50)
        Me.FilterEditor1.SourceControl = Me.GridExActivities
        Me.FilterEditor1.VisualStyle = Janus.Windows.Common.VisualStyle.Office2007
        '
        'uiPanelGraph
        '
        Me.uiPanelGraph.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGraph.AllowPanelDrop = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGraph.AllowResize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGraph.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelGraph.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelGraph.Closed = True
        Me.uiPanelGraph.InnerContainer = Me.uiPanelGraphContainer
        Me.uiPanelGraph.Location = New System.Drawing.Point(0, 241)
        Me.uiPanelGraph.Margin = New System.Windows.Forms.Padding(0)
        Me.uiPanelGraph.Name = "uiPanelGraph"
        Me.uiPanelGraph.Size = New System.Drawing.Size(861, 141)
        Me.uiPanelGraph.TabIndex = 4
        Me.uiPanelGraph.Text = "Graph Panel"
        '
        'uiPanelGraphContainer
        '
        Me.uiPanelGraphContainer.Location = New System.Drawing.Point(0, 27)
        Me.uiPanelGraphContainer.Name = "uiPanelGraphContainer"
        Me.uiPanelGraphContainer.Size = New System.Drawing.Size(861, 114)
        Me.uiPanelGraphContainer.TabIndex = 0
        '
        'uiPanelActivities
        '
        Me.uiPanelActivities.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelActivities.AllowPanelDrop = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelActivities.AllowResize = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelActivities.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelActivities.BorderCaption = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelActivities.BorderPanel = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelActivities.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelActivities.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[True]
        Me.uiPanelActivities.FloatingLocation = New System.Drawing.Point(441, 366)
        Me.uiPanelActivities.InnerContainer = Me.uiPanelActivitiesContainer
        Me.uiPanelActivities.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelActivities.Name = "uiPanelActivities"
        Me.uiPanelActivities.Size = New System.Drawing.Size(805, 473)
        Me.uiPanelActivities.TabIndex = 4
        Me.uiPanelActivities.Text = "Panel Activities"
        '
        'uiPanelActivitiesContainer
        '
        Me.uiPanelActivitiesContainer.Controls.Add(Me.rtfControl)
        Me.uiPanelActivitiesContainer.Controls.Add(Me.GridExActivities)
        Me.uiPanelActivitiesContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelActivitiesContainer.Name = "uiPanelActivitiesContainer"
        Me.uiPanelActivitiesContainer.Size = New System.Drawing.Size(805, 473)
        Me.uiPanelActivitiesContainer.TabIndex = 0
        '
        'usrGridEXActivities
        '
        Me.Controls.Add(Me.uiPanelActivities)
        Me.Controls.Add(Me.uiPanelGraph)
        Me.Controls.Add(Me.uiPanelFilter)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "usrGridEXActivities"
        Me.Size = New System.Drawing.Size(805, 473)
        Me.uiPanelFilter.ResumeLayout(False)
        Me.uiPanelFilterContainer.ResumeLayout(False)
        Me.uiPanelGraph.ResumeLayout(False)
        Me.uiPanelActivities.ResumeLayout(False)
        Me.uiPanelActivitiesContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
