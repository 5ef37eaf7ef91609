<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrGridExGeneric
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim GridEX_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrGridExGeneric))
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.uiPanelFilter = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelFilterContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.FilterEditor1 = New Janus.Windows.FilterEditor.FilterEditor
        Me.GridEX = New Janus.Windows.GridEX.GridEX
        Me.uiPanelGraph = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelGraphContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.uiPanelLookup = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelLookupContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.pnlGridDesigner = New System.Windows.Forms.Panel
        Me.uiBtnGridDesign = New System.Windows.Forms.Button
        Me.lblEntityDisplayName = New System.Windows.Forms.Label
        Me.pnlLeftLookup = New System.Windows.Forms.Panel
        Me.uiBtnOpenCriteria = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblStatus = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.uiBtnClear = New System.Windows.Forms.Button
        Me.uibtnFind = New System.Windows.Forms.Button
        Me.uiPanelSubEntity = New Janus.Windows.UI.Dock.UIPanel
        Me.uiPanelSubEntityContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelFilter.SuspendLayout()
        Me.uiPanelFilterContainer.SuspendLayout()
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelGraph.SuspendLayout()
        CType(Me.uiPanelLookup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelLookup.SuspendLayout()
        Me.uiPanelLookupContainer.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlGridDesigner.SuspendLayout()
        Me.pnlLeftLookup.SuspendLayout()
        CType(Me.uiPanelSubEntity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelSubEntity.SuspendLayout()
        Me.uiPanelSubEntityContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'UiPanelManager1
        '
        Me.UiPanelManager1.ContainerControl = Me
        Me.UiPanelManager1.Office2007ColorScheme = Janus.Windows.UI.Office2007ColorScheme.Custom
        Me.UiPanelManager1.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.UiPanelManager1.PanelPadding.Bottom = 0
        Me.UiPanelManager1.PanelPadding.Left = 0
        Me.UiPanelManager1.PanelPadding.Right = 0
        Me.UiPanelManager1.PanelPadding.Top = 0
        Me.UiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2007
        Me.uiPanelFilter.Id = New System.Guid("6870f68b-7b3a-48ce-992e-3e9dc8819af6")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelFilter)
        Me.uiPanelGraph.Id = New System.Guid("3b732694-f62a-4b29-a3af-8562acfaa7fd")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelGraph)
        Me.uiPanelLookup.Id = New System.Guid("e3e42ee9-d52a-4ac0-b715-db4fe98c0eb3")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelLookup)
        Me.uiPanelSubEntity.Id = New System.Guid("b0423492-efa5-4df2-94ab-43ec5b9d17a9")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelSubEntity)
        Me.UiPanelManager1.BeginPanelInfo()
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("6870f68b-7b3a-48ce-992e-3e9dc8819af6"), Janus.Windows.UI.Dock.PanelDockStyle.Top, New System.Drawing.Size(959, 54), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("3b732694-f62a-4b29-a3af-8562acfaa7fd"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, New System.Drawing.Size(959, 117), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("e3e42ee9-d52a-4ac0-b715-db4fe98c0eb3"), Janus.Windows.UI.Dock.PanelDockStyle.Top, New System.Drawing.Size(959, 39), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("b0423492-efa5-4df2-94ab-43ec5b9d17a9"), Janus.Windows.UI.Dock.PanelDockStyle.Right, New System.Drawing.Size(959, 662), True)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("b0423492-efa5-4df2-94ab-43ec5b9d17a9"), New System.Drawing.Point(441, 366), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("6870f68b-7b3a-48ce-992e-3e9dc8819af6"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("3b732694-f62a-4b29-a3af-8562acfaa7fd"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("e3e42ee9-d52a-4ac0-b715-db4fe98c0eb3"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.EndPanelInfo()
        '
        'uiPanelFilter
        '
        Me.uiPanelFilter.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelFilter.AllowPanelDrop = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelFilter.AllowResize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelFilter.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelFilter.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelFilter.BorderPanel = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelFilter.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelFilter.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelFilter.Closed = True
        Me.uiPanelFilter.InnerContainer = Me.uiPanelFilterContainer
        Me.uiPanelFilter.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelFilter.Name = "uiPanelFilter"
        Me.uiPanelFilter.Size = New System.Drawing.Size(959, 54)
        Me.uiPanelFilter.TabIndex = 5
        Me.uiPanelFilter.Text = "Filter Criteria"
        '
        'uiPanelFilterContainer
        '
        Me.uiPanelFilterContainer.Controls.Add(Me.FilterEditor1)
        Me.uiPanelFilterContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelFilterContainer.Name = "uiPanelFilterContainer"
        Me.uiPanelFilterContainer.Size = New System.Drawing.Size(959, 54)
        Me.uiPanelFilterContainer.TabIndex = 0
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
        Me.FilterEditor1.Location = New System.Drawing.Point(0, 0)
        Me.FilterEditor1.Margin = New System.Windows.Forms.Padding(0)
        Me.FilterEditor1.MinSize = New System.Drawing.Size(16, 45)
        Me.FilterEditor1.Name = "FilterEditor1"
        Me.FilterEditor1.ScrollMode = Janus.Windows.UI.Dock.ScrollMode.Automatic
        Me.FilterEditor1.ScrollStep = 15
        Me.FilterEditor1.Size = New System.Drawing.Size(959, 54)
        Me.FilterEditor1.SourceControl = Me.GridEX
        Me.FilterEditor1.VisualStyle = Janus.Windows.Common.VisualStyle.Office2007
        '
        'GridEX
        '
        Me.GridEX.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX.AutomaticSort = False
        Me.GridEX.BackColor = System.Drawing.Color.White
        Me.GridEX.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEX.ColumnAutoResize = True
        GridEX_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.GridEX.DesignTimeLayout = GridEX_DesignTimeLayout
        Me.GridEX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEX.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.MoveToNextCellOrRecord
        Me.GridEX.FilterRowFormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.GridEX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX.GridLines = Janus.Windows.GridEX.GridLines.Both
        Me.GridEX.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX.GroupByBoxVisible = False
        Me.GridEX.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.StartsWith
        Me.GridEX.Location = New System.Drawing.Point(0, 0)
        Me.GridEX.Name = "GridEX"
        Me.GridEX.SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection
        Me.GridEX.Size = New System.Drawing.Size(959, 662)
        Me.GridEX.TabIndex = 1
        Me.GridEX.TotalRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX.TotalRowPosition = Janus.Windows.GridEX.TotalRowPosition.BottomFixed
        Me.GridEX.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'uiPanelGraph
        '
        Me.uiPanelGraph.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGraph.AllowPanelDrop = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGraph.AllowResize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGraph.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGraph.BorderPanel = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGraph.InnerContainer = Me.uiPanelGraphContainer
        Me.uiPanelGraph.Location = New System.Drawing.Point(0, 701)
        Me.uiPanelGraph.Name = "uiPanelGraph"
        Me.uiPanelGraph.Size = New System.Drawing.Size(959, 117)
        Me.uiPanelGraph.TabIndex = 6
        Me.uiPanelGraph.Text = "Graph Panel"
        '
        'uiPanelGraphContainer
        '
        Me.uiPanelGraphContainer.Location = New System.Drawing.Point(0, 27)
        Me.uiPanelGraphContainer.Name = "uiPanelGraphContainer"
        Me.uiPanelGraphContainer.Size = New System.Drawing.Size(959, 90)
        Me.uiPanelGraphContainer.TabIndex = 0
        '
        'uiPanelLookup
        '
        Me.uiPanelLookup.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelLookup.AllowPanelDrop = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelLookup.AllowResize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelLookup.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelLookup.BackColor = System.Drawing.SystemColors.Info
        Me.uiPanelLookup.BorderPanel = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelLookup.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelLookup.InnerContainer = Me.uiPanelLookupContainer
        Me.uiPanelLookup.InnerContainerFormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.uiPanelLookup.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelLookup.Name = "uiPanelLookup"
        Me.uiPanelLookup.Size = New System.Drawing.Size(959, 39)
        Me.uiPanelLookup.TabIndex = 4
        Me.uiPanelLookup.TabStateStyles.DisabledFormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.uiPanelLookup.TabStateStyles.FormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.uiPanelLookup.TabStateStyles.HotFormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.uiPanelLookup.TabStateStyles.PressedFormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.uiPanelLookup.TabStateStyles.SelectedFormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.uiPanelLookup.Text = "Lookup"
        '
        'uiPanelLookupContainer
        '
        Me.uiPanelLookupContainer.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.uiPanelLookupContainer.Controls.Add(Me.Panel2)
        Me.uiPanelLookupContainer.Controls.Add(Me.pnlLeftLookup)
        Me.uiPanelLookupContainer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.uiPanelLookupContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelLookupContainer.Name = "uiPanelLookupContainer"
        Me.uiPanelLookupContainer.Size = New System.Drawing.Size(959, 35)
        Me.uiPanelLookupContainer.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Info
        Me.Panel2.Controls.Add(Me.pnlGridDesigner)
        Me.Panel2.Controls.Add(Me.lblEntityDisplayName)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(390, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(569, 35)
        Me.Panel2.TabIndex = 10
        '
        'pnlGridDesigner
        '
        Me.pnlGridDesigner.BackColor = System.Drawing.SystemColors.HighlightText
        Me.pnlGridDesigner.Controls.Add(Me.uiBtnGridDesign)
        Me.pnlGridDesigner.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlGridDesigner.Location = New System.Drawing.Point(497, 0)
        Me.pnlGridDesigner.Name = "pnlGridDesigner"
        Me.pnlGridDesigner.Size = New System.Drawing.Size(72, 35)
        Me.pnlGridDesigner.TabIndex = 9
        '
        'uiBtnGridDesign
        '
        Me.uiBtnGridDesign.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnGridDesign.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.uiBtnGridDesign.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uiBtnGridDesign.Location = New System.Drawing.Point(7, 3)
        Me.uiBtnGridDesign.Name = "uiBtnGridDesign"
        Me.uiBtnGridDesign.Size = New System.Drawing.Size(65, 31)
        Me.uiBtnGridDesign.TabIndex = 31
        Me.uiBtnGridDesign.Text = "Design"
        Me.uiBtnGridDesign.UseVisualStyleBackColor = True
        '
        'lblEntityDisplayName
        '
        Me.lblEntityDisplayName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEntityDisplayName.BackColor = System.Drawing.Color.Transparent
        Me.lblEntityDisplayName.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntityDisplayName.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEntityDisplayName.Location = New System.Drawing.Point(40, 6)
        Me.lblEntityDisplayName.Name = "lblEntityDisplayName"
        Me.lblEntityDisplayName.Size = New System.Drawing.Size(444, 25)
        Me.lblEntityDisplayName.TabIndex = 8
        Me.lblEntityDisplayName.Text = "lblEntityName"
        Me.lblEntityDisplayName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlLeftLookup
        '
        Me.pnlLeftLookup.BackColor = System.Drawing.SystemColors.Info
        Me.pnlLeftLookup.Controls.Add(Me.uiBtnOpenCriteria)
        Me.pnlLeftLookup.Controls.Add(Me.lblStatus)
        Me.pnlLeftLookup.Controls.Add(Me.TextBox1)
        Me.pnlLeftLookup.Controls.Add(Me.uiBtnClear)
        Me.pnlLeftLookup.Controls.Add(Me.uibtnFind)
        Me.pnlLeftLookup.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeftLookup.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeftLookup.Name = "pnlLeftLookup"
        Me.pnlLeftLookup.Size = New System.Drawing.Size(390, 35)
        Me.pnlLeftLookup.TabIndex = 9
        '
        'uiBtnOpenCriteria
        '
        Me.uiBtnOpenCriteria.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnOpenCriteria.ImageKey = "Query.bmp"
        Me.uiBtnOpenCriteria.ImageList = Me.ImageList1
        Me.uiBtnOpenCriteria.Location = New System.Drawing.Point(236, 5)
        Me.uiBtnOpenCriteria.Name = "uiBtnOpenCriteria"
        Me.uiBtnOpenCriteria.Size = New System.Drawing.Size(55, 24)
        Me.uiBtnOpenCriteria.TabIndex = 4
        Me.uiBtnOpenCriteria.Text = "More"
        Me.uiBtnOpenCriteria.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uiBtnOpenCriteria.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "Find.ico")
        Me.ImageList1.Images.SetKeyName(1, "Query.bmp")
        Me.ImageList1.Images.SetKeyName(2, "QueryClear.bmp")
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(297, 10)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(91, 19)
        Me.lblStatus.TabIndex = 4
        Me.lblStatus.Text = "Locating..."
        Me.lblStatus.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 7)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(101, 20)
        Me.TextBox1.TabIndex = 0
        '
        'uiBtnClear
        '
        Me.uiBtnClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uiBtnClear.ImageKey = "QueryClear.bmp"
        Me.uiBtnClear.ImageList = Me.ImageList1
        Me.uiBtnClear.Location = New System.Drawing.Point(178, 5)
        Me.uiBtnClear.Name = "uiBtnClear"
        Me.uiBtnClear.Size = New System.Drawing.Size(55, 24)
        Me.uiBtnClear.TabIndex = 3
        Me.uiBtnClear.Text = "Clear"
        Me.uiBtnClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uiBtnClear.UseVisualStyleBackColor = True
        '
        'uibtnFind
        '
        Me.uibtnFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.uibtnFind.ImageKey = "Find.ico"
        Me.uibtnFind.ImageList = Me.ImageList1
        Me.uibtnFind.Location = New System.Drawing.Point(121, 5)
        Me.uibtnFind.Name = "uibtnFind"
        Me.uibtnFind.Size = New System.Drawing.Size(55, 24)
        Me.uibtnFind.TabIndex = 2
        Me.uibtnFind.Text = "Find"
        Me.uibtnFind.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uibtnFind.UseVisualStyleBackColor = True
        '
        'uiPanelSubEntity
        '
        Me.uiPanelSubEntity.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelSubEntity.AllowPanelDrop = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelSubEntity.AllowResize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelSubEntity.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelSubEntity.BorderCaption = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelSubEntity.BorderPanel = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelSubEntity.CaptionVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelSubEntity.CloseButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelSubEntity.FloatingLocation = New System.Drawing.Point(441, 366)
        Me.uiPanelSubEntity.InnerContainer = Me.uiPanelSubEntityContainer
        Me.uiPanelSubEntity.Location = New System.Drawing.Point(0, 39)
        Me.uiPanelSubEntity.Name = "uiPanelSubEntity"
        Me.uiPanelSubEntity.Size = New System.Drawing.Size(959, 662)
        Me.uiPanelSubEntity.TabIndex = 4
        Me.uiPanelSubEntity.Text = "SubEntity Items"
        '
        'uiPanelSubEntityContainer
        '
        Me.uiPanelSubEntityContainer.Controls.Add(Me.GridEX)
        Me.uiPanelSubEntityContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelSubEntityContainer.Name = "uiPanelSubEntityContainer"
        Me.uiPanelSubEntityContainer.Size = New System.Drawing.Size(959, 662)
        Me.uiPanelSubEntityContainer.TabIndex = 0
        '
        'usrGridExGeneric
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiPanelSubEntity)
        Me.Controls.Add(Me.uiPanelLookup)
        Me.Controls.Add(Me.uiPanelGraph)
        Me.Controls.Add(Me.uiPanelFilter)
        Me.Name = "usrGridExGeneric"
        Me.Size = New System.Drawing.Size(959, 818)
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelFilter.ResumeLayout(False)
        Me.uiPanelFilterContainer.ResumeLayout(False)
        CType(Me.GridEX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelGraph.ResumeLayout(False)
        CType(Me.uiPanelLookup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelLookup.ResumeLayout(False)
        Me.uiPanelLookupContainer.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlGridDesigner.ResumeLayout(False)
        Me.pnlLeftLookup.ResumeLayout(False)
        Me.pnlLeftLookup.PerformLayout()
        CType(Me.uiPanelSubEntity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelSubEntity.ResumeLayout(False)
        Me.uiPanelSubEntityContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UiPanelManager1 As Janus.Windows.UI.Dock.UIPanelManager
    Friend WithEvents uiPanelFilter As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelFilterContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelGraph As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelGraphContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelSubEntity As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelSubEntityContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents FilterEditor1 As Janus.Windows.FilterEditor.FilterEditor
    Public WithEvents GridEX As Janus.Windows.GridEX.GridEX
    Friend WithEvents uiPanelLookup As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelLookupContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uibtnFind As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents uiBtnOpenCriteria As System.Windows.Forms.Button
    Friend WithEvents uiBtnClear As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblEntityDisplayName As System.Windows.Forms.Label
    Friend WithEvents pnlLeftLookup As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlGridDesigner As System.Windows.Forms.Panel
    Friend WithEvents uiBtnGridDesign As System.Windows.Forms.Button

End Class
