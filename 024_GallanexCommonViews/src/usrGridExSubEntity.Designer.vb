<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usrGridExSubEntity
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
        Me.components = New System.ComponentModel.Container()
        Dim GridEXSubEntity_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.UiPanelManager1 = New Janus.Windows.UI.Dock.UIPanelManager(Me.components)
        Me.uiPanelFilter = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelFilterContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.FilterEditor1 = New Janus.Windows.FilterEditor.FilterEditor()
        Me.GridEXSubEntity = New Janus.Windows.GridEX.GridEX()
        Me.uiPanelGraph = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelGraphContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        Me.uiPanelSubEntity = New Janus.Windows.UI.Dock.UIPanel()
        Me.uiPanelSubEntityContainer = New Janus.Windows.UI.Dock.UIPanelInnerContainer()
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelFilter.SuspendLayout()
        Me.uiPanelFilterContainer.SuspendLayout()
        CType(Me.GridEXSubEntity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPanelGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelGraph.SuspendLayout()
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
        Me.uiPanelSubEntity.Id = New System.Guid("b0423492-efa5-4df2-94ab-43ec5b9d17a9")
        Me.UiPanelManager1.Panels.Add(Me.uiPanelSubEntity)
        '
        'Design Time Panel Info:
        '
        Me.UiPanelManager1.BeginPanelInfo()
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("b0423492-efa5-4df2-94ab-43ec5b9d17a9"), Janus.Windows.UI.Dock.PanelDockStyle.Fill, New System.Drawing.Size(898, 384), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("6870f68b-7b3a-48ce-992e-3e9dc8819af6"), Janus.Windows.UI.Dock.PanelDockStyle.Top, New System.Drawing.Size(898, 54), True)
        Me.UiPanelManager1.AddDockPanelInfo(New System.Guid("3b732694-f62a-4b29-a3af-8562acfaa7fd"), Janus.Windows.UI.Dock.PanelDockStyle.Bottom, New System.Drawing.Size(898, 117), True)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("b0423492-efa5-4df2-94ab-43ec5b9d17a9"), New System.Drawing.Point(441, 366), New System.Drawing.Size(200, 200), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("6870f68b-7b3a-48ce-992e-3e9dc8819af6"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
        Me.UiPanelManager1.AddFloatingPanelInfo(New System.Guid("3b732694-f62a-4b29-a3af-8562acfaa7fd"), New System.Drawing.Point(-1, -1), New System.Drawing.Size(-1, -1), False)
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
        Me.uiPanelFilter.Size = New System.Drawing.Size(898, 54)
        Me.uiPanelFilter.TabIndex = 5
        Me.uiPanelFilter.Text = "Filter Criteria"
        '
        'uiPanelFilterContainer
        '
        Me.uiPanelFilterContainer.Controls.Add(Me.FilterEditor1)
        Me.uiPanelFilterContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelFilterContainer.Name = "uiPanelFilterContainer"
        Me.uiPanelFilterContainer.Size = New System.Drawing.Size(898, 50)
        Me.uiPanelFilterContainer.TabIndex = 0
        '
        'FilterEditor1
        '
        Me.FilterEditor1.AllowFilterByFieldValue = True
        Me.FilterEditor1.AllowNegateRootCondition = True
        Me.FilterEditor1.AutoApply = True
        Me.FilterEditor1.AutomaticHeightResize = True
        Me.FilterEditor1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FilterEditor1.DefaultConditionOperator = Janus.Data.ConditionOperator.Contains
        Me.FilterEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterEditor1.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.UseFormatStyle
        Me.FilterEditor1.Location = New System.Drawing.Point(0, 0)
        Me.FilterEditor1.Margin = New System.Windows.Forms.Padding(0)
        Me.FilterEditor1.MinSize = New System.Drawing.Size(16, 45)
        Me.FilterEditor1.Name = "FilterEditor1"
        Me.FilterEditor1.ScrollMode = Janus.Windows.UI.Dock.ScrollMode.Automatic
        Me.FilterEditor1.ScrollStep = 15
        Me.FilterEditor1.Size = New System.Drawing.Size(898, 50)
        Me.FilterEditor1.SourceControl = Me.GridEXSubEntity
        Me.FilterEditor1.VisualStyle = Janus.Windows.Common.VisualStyle.Office2003
        '
        'GridEXSubEntity
        '
        Me.GridEXSubEntity.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEXSubEntity.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEXSubEntity.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEXSubEntity.AutomaticSort = False
        Me.GridEXSubEntity.BackColor = System.Drawing.Color.White
        Me.GridEXSubEntity.BorderStyle = Janus.Windows.GridEX.BorderStyle.None
        Me.GridEXSubEntity.ColumnAutoResize = True
        GridEXSubEntity_DesignTimeLayout.LayoutString = "<GridEXLayoutData><RootTable><GroupCondition /></RootTable></GridEXLayoutData>"
        Me.GridEXSubEntity.DesignTimeLayout = GridEXSubEntity_DesignTimeLayout
        Me.GridEXSubEntity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXSubEntity.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.TabToNextCell
        Me.GridEXSubEntity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEXSubEntity.GroupByBoxVisible = False
        Me.GridEXSubEntity.HideSelection = Janus.Windows.GridEX.HideSelection.[False]
        Me.GridEXSubEntity.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.EveryCharacter
        Me.GridEXSubEntity.Location = New System.Drawing.Point(0, 0)
        Me.GridEXSubEntity.Name = "GridEXSubEntity"
        Me.GridEXSubEntity.Office2007ColorScheme = Janus.Windows.GridEX.Office2007ColorScheme.Custom
        Me.GridEXSubEntity.Office2007CustomColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.GridEXSubEntity.SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection
        Me.GridEXSubEntity.Size = New System.Drawing.Size(898, 384)
        Me.GridEXSubEntity.TabIndex = 1
        Me.GridEXSubEntity.TotalRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEXSubEntity.TotalRowPosition = Janus.Windows.GridEX.TotalRowPosition.BottomFixed
        Me.GridEXSubEntity.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'uiPanelGraph
        '
        Me.uiPanelGraph.AllowPanelDrag = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGraph.AllowPanelDrop = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGraph.AllowResize = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGraph.AutoHideButtonVisible = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGraph.BorderPanel = Janus.Windows.UI.InheritableBoolean.[False]
        Me.uiPanelGraph.Closed = True
        Me.uiPanelGraph.InnerContainer = Me.uiPanelGraphContainer
        Me.uiPanelGraph.Location = New System.Drawing.Point(0, 267)
        Me.uiPanelGraph.Name = "uiPanelGraph"
        Me.uiPanelGraph.Size = New System.Drawing.Size(898, 117)
        Me.uiPanelGraph.TabIndex = 6
        Me.uiPanelGraph.Text = "Graph Panel"
        '
        'uiPanelGraphContainer
        '
        Me.uiPanelGraphContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelGraphContainer.Name = "uiPanelGraphContainer"
        Me.uiPanelGraphContainer.Size = New System.Drawing.Size(898, 117)
        Me.uiPanelGraphContainer.TabIndex = 0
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
        Me.uiPanelSubEntity.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelSubEntity.Name = "uiPanelSubEntity"
        Me.uiPanelSubEntity.Size = New System.Drawing.Size(898, 384)
        Me.uiPanelSubEntity.TabIndex = 4
        Me.uiPanelSubEntity.Text = "SubEntity Items"
        '
        'uiPanelSubEntityContainer
        '
        Me.uiPanelSubEntityContainer.Controls.Add(Me.GridEXSubEntity)
        Me.uiPanelSubEntityContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelSubEntityContainer.Name = "uiPanelSubEntityContainer"
        Me.uiPanelSubEntityContainer.Size = New System.Drawing.Size(898, 384)
        Me.uiPanelSubEntityContainer.TabIndex = 0
        '
        'usrGridExSubEntity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiPanelSubEntity)
        Me.Controls.Add(Me.uiPanelGraph)
        Me.Controls.Add(Me.uiPanelFilter)
        Me.Name = "usrGridExSubEntity"
        Me.Size = New System.Drawing.Size(898, 384)
        CType(Me.UiPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelFilter.ResumeLayout(False)
        Me.uiPanelFilterContainer.ResumeLayout(False)
        CType(Me.GridEXSubEntity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelGraph.ResumeLayout(False)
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
    Public WithEvents GridEXSubEntity As Janus.Windows.GridEX.GridEX

End Class
