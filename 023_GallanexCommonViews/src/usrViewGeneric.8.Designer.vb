Imports DevExpress.Utils
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrViewGeneric))
        Dim SuperToolTip89 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem90 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem90 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip93 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem93 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem94 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip90 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem92 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem91 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip91 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem94 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem92 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip92 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem96 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem93 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip95 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem98 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem95 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip96 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem96 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip98 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem98 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip99 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem99 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip100 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem100 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip101 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem101 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip102 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem102 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip104 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem104 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem104 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip106 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem106 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem106 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.uiBtnCustomizeColumns.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiBtnCustomizeColumns.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uiBtnCustomizeColumns.Location = New System.Drawing.Point(0, 0)
        Me.uiBtnCustomizeColumns.Name = "uiBtnCustomizeColumns"
        Me.uiBtnCustomizeColumns.Size = New System.Drawing.Size(150, 24)
        Me.uiBtnCustomizeColumns.TabIndex = 0
        Me.uiBtnCustomizeColumns.Text = "Customize Layout"
        Me.uiBtnCustomizeColumns.UseVisualStyleBackColor = True
        '
        'PopupContainerShowFor
        '
        Me.PopupContainerShowFor.Controls.Add(Me.lstShowFor)
        Me.PopupContainerShowFor.Location = New System.Drawing.Point(750, 20)
        Me.PopupContainerShowFor.Margin = New System.Windows.Forms.Padding(0)
        Me.PopupContainerShowFor.Name = "PopupContainerShowFor"
        Me.PopupContainerShowFor.Size = New System.Drawing.Size(150, 100)
        Me.PopupContainerShowFor.TabIndex = 32
        '
        'lstShowFor
        '
        Me.lstShowFor.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lstShowFor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstShowFor.HotTrackItems = True
        Me.lstShowFor.Items.AddRange(New Object() {"Contact", "Company", "Contact and Company"})
        Me.lstShowFor.Location = New System.Drawing.Point(0, 0)
        Me.lstShowFor.LookAndFeel.SkinName = "Black"
        Me.lstShowFor.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.lstShowFor.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lstShowFor.Name = "lstShowFor"
        Me.lstShowFor.Size = New System.Drawing.Size(150, 100)
        Me.lstShowFor.TabIndex = 5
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
        Me.pbPullDown.Location = New System.Drawing.Point(1500, 0)
        Me.pbPullDown.Name = "pbPullDown"
        Me.pbPullDown.Size = New System.Drawing.Size(26, 6)
        Me.pbPullDown.TabIndex = 2
        Me.pbPullDown.TabStop = False
        '
        'SplitContainerGrid
        '
        Me.SplitContainerGrid.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerGrid.Location = New System.Drawing.Point(0, 36)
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
        Me.SplitContainerGrid.Size = New System.Drawing.Size(1573, 227)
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
        Me.pbPullLeft.Location = New System.Drawing.Point(189, 0)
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
        Me.pbPullUp.Location = New System.Drawing.Point(122, 404)
        Me.pbPullUp.Name = "pbPullUp"
        Me.pbPullUp.Size = New System.Drawing.Size(26, 6)
        Me.pbPullUp.TabIndex = 3
        Me.pbPullUp.TabStop = False
        '
        'uiPanelFilter
        '
        Me.uiPanelFilter.BackColor = System.Drawing.SystemColors.Info
        Me.uiPanelFilter.Controls.Add(Me.Panel14)
        Me.uiPanelFilter.Controls.Add(Me.FilterEditorJanus)
        Me.uiPanelFilter.Controls.Add(Me.pnlFilterLabel)
        Me.uiPanelFilter.Controls.Add(Me.Panel8)
        Me.uiPanelFilter.Controls.Add(Me.Panel6)
        Me.uiPanelFilter.Dock = System.Windows.Forms.DockStyle.Top
        Me.uiPanelFilter.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelFilter.Name = "uiPanelFilter"
        Me.uiPanelFilter.Size = New System.Drawing.Size(1573, 46)
        Me.uiPanelFilter.TabIndex = 26
        Me.uiPanelFilter.Visible = False
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel14.Location = New System.Drawing.Point(35, 44)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1138, 1)
        Me.Panel14.TabIndex = 10
        '
        'FilterEditorJanus
        '
        Me.FilterEditorJanus.AllowFilterByFieldValue = True
        Me.FilterEditorJanus.AllowNegateRootCondition = True
        Me.FilterEditorJanus.AutoApply = True
        Me.FilterEditorJanus.AutomaticHeightResize = True
        Me.FilterEditorJanus.AvailableConditionOperators = CType(262143, Janus.Windows.FilterEditor.AvailableConditionOperators)
        Me.FilterEditorJanus.BackColor = System.Drawing.SystemColors.Info
        Me.FilterEditorJanus.DefaultConditionOperator = Janus.Data.ConditionOperator.Contains
        Me.FilterEditorJanus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterEditorJanus.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterEditorJanus.InnerAreaStyle = Janus.Windows.UI.Dock.PanelInnerAreaStyle.UseFormatStyle
        Me.FilterEditorJanus.Location = New System.Drawing.Point(35, 0)
        Me.FilterEditorJanus.Margin = New System.Windows.Forms.Padding(0)
        Me.FilterEditorJanus.MinSize = New System.Drawing.Size(16, 45)
        Me.FilterEditorJanus.Name = "FilterEditorJanus"
        Me.FilterEditorJanus.OfficeColorScheme = Janus.Windows.Common.OfficeColorScheme.Silver
        Me.FilterEditorJanus.ScrollMode = Janus.Windows.UI.Dock.ScrollMode.Automatic
        Me.FilterEditorJanus.ScrollStep = 15
        Me.FilterEditorJanus.Size = New System.Drawing.Size(1138, 45)
        Me.FilterEditorJanus.VisualStyle = Janus.Windows.Common.VisualStyle.Office2007
        '
        'pnlFilterLabel
        '
        Me.pnlFilterLabel.BackColor = System.Drawing.Color.Transparent
        Me.pnlFilterLabel.Controls.Add(Me.pnlFilterButtons)
        Me.pnlFilterLabel.Controls.Add(Me.lblFilterCount)
        Me.pnlFilterLabel.Controls.Add(Me.lblFilterName)
        Me.pnlFilterLabel.Controls.Add(Me.pnlCloseFilter)
        Me.pnlFilterLabel.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlFilterLabel.Location = New System.Drawing.Point(1173, 0)
        Me.pnlFilterLabel.Name = "pnlFilterLabel"
        Me.pnlFilterLabel.Size = New System.Drawing.Size(400, 45)
        Me.pnlFilterLabel.TabIndex = 5
        '
        'pnlFilterButtons
        '
        Me.pnlFilterButtons.BackColor = System.Drawing.Color.Transparent
        Me.pnlFilterButtons.Controls.Add(Me.btnFilterClear)
        Me.pnlFilterButtons.Controls.Add(Me.btnFilterApply)
        Me.pnlFilterButtons.Controls.Add(Me.btnFilterSave)
        Me.pnlFilterButtons.Controls.Add(Me.btmFilterOpen)
        Me.pnlFilterButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlFilterButtons.Location = New System.Drawing.Point(265, 0)
        Me.pnlFilterButtons.Name = "pnlFilterButtons"
        Me.pnlFilterButtons.Size = New System.Drawing.Size(98, 45)
        Me.pnlFilterButtons.TabIndex = 2
        '
        'btnFilterClear
        '
        Me.btnFilterClear.BackColor = System.Drawing.Color.Transparent
        Me.btnFilterClear.ImageIndex = 22
        Me.btnFilterClear.ImageList = Me.imgMenu_v17
        Me.btnFilterClear.Location = New System.Drawing.Point(73, 10)
        Me.btnFilterClear.Name = "btnFilterClear"
        Me.btnFilterClear.Size = New System.Drawing.Size(24, 24)
        Me.btnFilterClear.TabIndex = 18
        Me.btnFilterClear.UseVisualStyleBackColor = False
        '
        'btnFilterApply
        '
        Me.btnFilterApply.BackColor = System.Drawing.Color.Transparent
        Me.btnFilterApply.ImageIndex = 36
        Me.btnFilterApply.ImageList = Me.imgMenu_v17
        Me.btnFilterApply.Location = New System.Drawing.Point(49, 10)
        Me.btnFilterApply.Name = "btnFilterApply"
        Me.btnFilterApply.Size = New System.Drawing.Size(24, 24)
        Me.btnFilterApply.TabIndex = 17
        Me.btnFilterApply.UseVisualStyleBackColor = False
        '
        'btnFilterSave
        '
        Me.btnFilterSave.ImageIndex = 10
        Me.btnFilterSave.ImageList = Me.imgMenu_v17
        Me.btnFilterSave.Location = New System.Drawing.Point(25, 10)
        Me.btnFilterSave.Name = "btnFilterSave"
        Me.btnFilterSave.Size = New System.Drawing.Size(24, 24)
        Me.btnFilterSave.TabIndex = 16
        Me.btnFilterSave.UseVisualStyleBackColor = True
        '
        'btmFilterOpen
        '
        Me.btmFilterOpen.ImageIndex = 8
        Me.btmFilterOpen.ImageList = Me.imgMenu_v17
        Me.btmFilterOpen.Location = New System.Drawing.Point(1, 10)
        Me.btmFilterOpen.Name = "btmFilterOpen"
        Me.btmFilterOpen.Size = New System.Drawing.Size(24, 24)
        Me.btmFilterOpen.TabIndex = 15
        Me.btmFilterOpen.UseVisualStyleBackColor = True
        '
        'lblFilterCount
        '
        Me.lblFilterCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFilterCount.BackColor = System.Drawing.Color.Transparent
        Me.lblFilterCount.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilterCount.Location = New System.Drawing.Point(3, 7)
        Me.lblFilterCount.Name = "lblFilterCount"
        Me.lblFilterCount.Size = New System.Drawing.Size(250, 17)
        Me.lblFilterCount.TabIndex = 13
        Me.lblFilterCount.Tag = ""
        Me.lblFilterCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFilterName
        '
        Me.lblFilterName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFilterName.BackColor = System.Drawing.Color.Transparent
        Me.lblFilterName.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilterName.Location = New System.Drawing.Point(3, 24)
        Me.lblFilterName.Name = "lblFilterName"
        Me.lblFilterName.Size = New System.Drawing.Size(250, 17)
        Me.lblFilterName.TabIndex = 13
        Me.lblFilterName.Tag = ""
        Me.lblFilterName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCloseFilter
        '
        Me.pnlCloseFilter.BackColor = System.Drawing.Color.Transparent
        Me.pnlCloseFilter.Controls.Add(Me.Panel13)
        Me.pnlCloseFilter.Controls.Add(Me.btnCloseFilter)
        Me.pnlCloseFilter.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlCloseFilter.Location = New System.Drawing.Point(363, 0)
        Me.pnlCloseFilter.Name = "pnlCloseFilter"
        Me.pnlCloseFilter.Size = New System.Drawing.Size(37, 45)
        Me.pnlCloseFilter.TabIndex = 1
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel13.Location = New System.Drawing.Point(0, 44)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(37, 1)
        Me.Panel13.TabIndex = 10
        '
        'btnCloseFilter
        '
        Me.btnCloseFilter.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnCloseFilter.Appearance.Options.UseFont = True
        Me.btnCloseFilter.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.btnCloseFilter.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnCloseFilter.ImageOptions.ImageIndex = 1
        Me.btnCloseFilter.Location = New System.Drawing.Point(7, 10)
        Me.btnCloseFilter.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnCloseFilter.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCloseFilter.Name = "btnCloseFilter"
        Me.btnCloseFilter.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnCloseFilter.Size = New System.Drawing.Size(24, 24)
        Me.btnCloseFilter.TabIndex = 5
        Me.btnCloseFilter.Text = "X"
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Transparent
        Me.Panel8.Controls.Add(Me.Label1)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(35, 45)
        Me.Panel8.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.ImageKey = "tb_filter.png"
        Me.Label1.ImageList = Me.imgMenu_v17
        Me.Label1.Location = New System.Drawing.Point(10, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "         "
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 45)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1573, 1)
        Me.Panel6.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(155, 24)
        Me.Panel1.TabIndex = 3
        '
        'pnlSliderStyle
        '
        Me.pnlSliderStyle.BackColor = System.Drawing.Color.Transparent
        Me.pnlSliderStyle.Controls.Add(Me.UiBtnStylePivot)
        Me.pnlSliderStyle.Controls.Add(Me.UiBtnStyleChart)
        Me.pnlSliderStyle.Controls.Add(Me.UiBtnStyleList)
        Me.pnlSliderStyle.Controls.Add(Me.UiBtnCleared)
        Me.pnlSliderStyle.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSliderStyle.Location = New System.Drawing.Point(1909, 36)
        Me.pnlSliderStyle.Name = "pnlSliderStyle"
        Me.pnlSliderStyle.Size = New System.Drawing.Size(16, 414)
        Me.pnlSliderStyle.TabIndex = 0
        Me.pnlSliderStyle.Visible = False
        '
        'UiBtnStylePivot
        '
        Me.UiBtnStylePivot.ImageKey = "tb_Pivot.png"
        Me.UiBtnStylePivot.ImageList = Me.imgMenu
        Me.UiBtnStylePivot.Location = New System.Drawing.Point(0, 34)
        Me.UiBtnStylePivot.Name = "UiBtnStylePivot"
        Me.UiBtnStylePivot.Size = New System.Drawing.Size(16, 16)
        Me.UiBtnStylePivot.TabIndex = 3
        '
        'UiBtnStyleChart
        '
        Me.UiBtnStyleChart.ImageKey = "tb_Chart.png"
        Me.UiBtnStyleChart.ImageList = Me.imgMenu
        Me.UiBtnStyleChart.Location = New System.Drawing.Point(0, 17)
        Me.UiBtnStyleChart.Name = "UiBtnStyleChart"
        Me.UiBtnStyleChart.Size = New System.Drawing.Size(16, 16)
        Me.UiBtnStyleChart.TabIndex = 2
        '
        'UiBtnStyleList
        '
        Me.UiBtnStyleList.ImageKey = "tb_ViewList.png"
        Me.UiBtnStyleList.ImageList = Me.imgMenu
        Me.UiBtnStyleList.Location = New System.Drawing.Point(0, 0)
        Me.UiBtnStyleList.Name = "UiBtnStyleList"
        Me.UiBtnStyleList.Size = New System.Drawing.Size(16, 16)
        Me.UiBtnStyleList.TabIndex = 1
        '
        'UiBtnCleared
        '
        Me.UiBtnCleared.ImageKey = "tb_checkMark.png"
        Me.UiBtnCleared.ImageList = Me.imgMenu
        Me.UiBtnCleared.Location = New System.Drawing.Point(0, 51)
        Me.UiBtnCleared.Name = "UiBtnCleared"
        Me.UiBtnCleared.Size = New System.Drawing.Size(16, 16)
        Me.UiBtnCleared.TabIndex = 1
        '
        'UiBtnPrivate
        '
        Me.UiBtnPrivate.ImageKey = "tb_checkMark.png"
        Me.UiBtnPrivate.ImageList = Me.imgMenu
        Me.UiBtnPrivate.Location = New System.Drawing.Point(0, 68)
        Me.UiBtnPrivate.Name = "UiBtnPrivate"
        Me.UiBtnPrivate.Size = New System.Drawing.Size(16, 16)
        Me.UiBtnPrivate.TabIndex = 1
        '
        'BarManager
        '
        Me.BarManager.AllowCustomization = False
        Me.BarManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.uiToolbarV8})
        Me.BarManager.Controller = Me.BarAndDockingController1
        Me.BarManager.DockControls.Add(Me.barDockControlTop)
        Me.BarManager.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager.DockControls.Add(Me.barDockControlRight)
        Me.BarManager.Form = Me
        Me.BarManager.Images = Me.imgMenu_v17
        Me.BarManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbNavFirst, Me.bbNavBack, Me.bbNavPosition, Me.bbNavNext, Me.bbNavLast, Me.bbDateRange, Me.bbNew, Me.bbLookupAll, Me.bbLookupNew, Me.bbEdit, Me.bbSave, Me.bbAttach, Me.bbDocuments, Me.bbPrint, Me.bbShowFor, Me.bbLayouts, Me.bbUsers, Me.bbLookups, Me.bbRefreshPanels, Me.bbDelete, Me.bbDuplicate, Me.bbDuplicateWithOptions, Me.bbGoToContactSingle, Me.bbGoToContacts, Me.bbGoToCompanies, Me.bbGoToGroups, Me.bbGoToOpportunities, Me.bbCustomizeColumns, Me.bbExpandAll, Me.bbCollapseAll, Me.bbOpenParent, Me.bbAttachToParent, Me.bbResetPanels, Me.bbViewToolbar, Me.bbRefresh, Me.bbAttachContactToGroup, Me.bbAttachContactToCompany, Me.bbClear, Me.bbReassign, Me.bbReschedule, Me.bbChangeValues, Me.bbScanforDuplicate, Me.bbMapIt, Me.bbConvert, Me.bbFieldCopy, Me.bbFieldSwap, Me.bbFieldReplace, Me.bbColumnEdit, Me.bbColumnAdd, Me.bbColumnDuplicate, Me.bbColumnFreeze, Me.bbSelectAll, Me.bbSelectNone, Me.bbOptionsShowPrivate, Me.bbOptionsShowCompleted, Me.bbOptionsColor, Me.bbOptionsColumns, Me.bbHeaderPivot, Me.bbHeaderChart, Me.bbAllowResize, Me.bbHeaderEditMode, Me.bbHeaderFilter, Me.bbHeaderTagMode, Me.bbHeaderFind, Me.bbHeaderGroupby, Me.bbOptionsRight, Me.bbSchedule, Me.bbSelectTeam, Me.bbOmitSelected, Me.bbLookupSelected, Me.bbLookup, Me.bbCompleted, Me.bbSelctTeam, Me.bbSort, Me.bbBestFit, Me.bbAllowScrolling, Me.bbGoToNotAttached, Me.bbGoToContactNotAttached, Me.bbGoToCompanyNotAttached, Me.bbGoToGroupNotAttached, Me.bbGoToOpportunityNotAttached, Me.bbColumnOptions, Me.bbData, Me.bbExportExcel, Me.bbImportExcel, Me.bbOppPostToQuickBooks, Me.bbOppConvertToProject, Me.bbHeaderFilterRow, Me.bbMarkSelected, Me.bbAssignRecordManager, Me.bbOptionsEditStyle, Me.bbOptionsDataEntry, Me.bbGroupby, Me.bbHeaderAZPanel, Me.bbPaste, Me.bbCut, Me.bbCopy, Me.bbSelectAllText, Me.bbClearText, Me.bbAttachTo, Me.bbAttachToContact, Me.bbAttachToGroups, Me.bbAttachToCompanies, Me.bbAttachToOpportunities, Me.bbGroupByOpen, Me.bbunAttachToParent, Me.bbRunMath, Me.bbOptionsStickyFilters, Me.bbAttachContactToOpportunity, Me.bbAttachCompanyToOpportunity, Me.bbFields, Me.bbShowDetailsPanel, Me.bbShowPreviewPanel, Me.bbGrouping, Me.bbFilterRow, Me.bbShowPanelFilter, Me.bbCollaspe, Me.bbExpand, Me.bbList, Me.bbDetails, Me.bbAlertSubItems, Me.bbAlertCreate, Me.bbAlertEdit, Me.bbNotificationSubItems, Me.bbNotificationCreate, Me.bbNotificationEdit, Me.bbShowTotals, Me.bbReportsSubItems, Me.bbReportsCreate, Me.bbReportsEdit, Me.bbEmailSelected})
        Me.BarManager.MaxItemId = 225
        Me.BarManager.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.riccPopupLayouts, Me.riccPopupShowFor, Me.riccPopupDateRange, Me.riccPopupLookups})
        '
        'uiToolbarV8
        '
        Me.uiToolbarV8.BarAppearance.Disabled.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiToolbarV8.BarAppearance.Disabled.Options.UseFont = True
        Me.uiToolbarV8.BarAppearance.Hovered.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiToolbarV8.BarAppearance.Hovered.Options.UseFont = True
        Me.uiToolbarV8.BarAppearance.Normal.BackColor = System.Drawing.Color.White
        Me.uiToolbarV8.BarAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiToolbarV8.BarAppearance.Normal.Options.UseBackColor = True
        Me.uiToolbarV8.BarAppearance.Normal.Options.UseFont = True
        Me.uiToolbarV8.BarAppearance.Pressed.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiToolbarV8.BarAppearance.Pressed.Options.UseFont = True
        Me.uiToolbarV8.BarName = "uiToolbarV6"
        Me.uiToolbarV8.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.uiToolbarV8.DockCol = 0
        Me.uiToolbarV8.DockRow = 0
        Me.uiToolbarV8.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.uiToolbarV8.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbDetails, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbList), New DevExpress.XtraBars.LinkPersistInfo(Me.bbNavFirst), New DevExpress.XtraBars.LinkPersistInfo(Me.bbNavBack), New DevExpress.XtraBars.LinkPersistInfo(Me.bbNavPosition), New DevExpress.XtraBars.LinkPersistInfo(Me.bbNavNext), New DevExpress.XtraBars.LinkPersistInfo(Me.bbNavLast), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.bbDateRange, "Dates:", True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbShowFor, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbLayouts, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbUsers, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbLookups, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbAttach, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbOpenParent), New DevExpress.XtraBars.LinkPersistInfo(Me.bbRunMath), New DevExpress.XtraBars.LinkPersistInfo(Me.bbDocuments), New DevExpress.XtraBars.LinkPersistInfo(Me.bbExportExcel), New DevExpress.XtraBars.LinkPersistInfo(Me.bbReportsSubItems), New DevExpress.XtraBars.LinkPersistInfo(Me.bbNotificationSubItems), New DevExpress.XtraBars.LinkPersistInfo(Me.bbAlertSubItems), New DevExpress.XtraBars.LinkPersistInfo(Me.bbExpand, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbCollaspe), New DevExpress.XtraBars.LinkPersistInfo(Me.bbGrouping, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbLookupNew), New DevExpress.XtraBars.LinkPersistInfo(Me.bbFilterRow), New DevExpress.XtraBars.LinkPersistInfo(Me.bbOppPostToQuickBooks, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbLookupAll), New DevExpress.XtraBars.LinkPersistInfo(Me.bbOppConvertToProject, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbNew, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbSave), New DevExpress.XtraBars.LinkPersistInfo(Me.bbFields, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbOptionsColor), New DevExpress.XtraBars.LinkPersistInfo(Me.bbOptionsRight), New DevExpress.XtraBars.LinkPersistInfo(Me.bbShowPanelFilter), New DevExpress.XtraBars.LinkPersistInfo(Me.bbShowPreviewPanel)})
        Me.uiToolbarV8.OptionsBar.AllowQuickCustomization = False
        Me.uiToolbarV8.OptionsBar.DisableClose = True
        Me.uiToolbarV8.OptionsBar.DisableCustomization = True
        Me.uiToolbarV8.OptionsBar.DrawDragBorder = False
        Me.uiToolbarV8.OptionsBar.MinHeight = 36
        Me.uiToolbarV8.OptionsBar.UseWholeRow = True
        Me.uiToolbarV8.Text = "View Toolbar"
        '
        'bbDetails
        '
        Me.bbDetails.Caption = "seeCode"
        Me.bbDetails.Id = 212
        Me.bbDetails.Name = "bbDetails"
        Me.bbDetails.Size = New System.Drawing.Size(80, 32)
        '
        'bbList
        '
        Me.bbList.Caption = "List View"
        Me.bbList.Id = 211
        Me.bbList.Name = "bbList"
        Me.bbList.Size = New System.Drawing.Size(65, 32)
        '
        'bbNavFirst
        '
        Me.bbNavFirst.Caption = "First"
        Me.bbNavFirst.Id = 10
        Me.bbNavFirst.ImageOptions.Image = CType(resources.GetObject("bbNavFirst.ImageOptions.Image"), System.Drawing.Image)
        Me.bbNavFirst.ImageOptions.ImageIndex = 4
        Me.bbNavFirst.ImageOptions.LargeImage = CType(resources.GetObject("bbNavFirst.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbNavFirst.Name = "bbNavFirst"
        Me.bbNavFirst.Size = New System.Drawing.Size(0, 32)
        '
        'bbNavBack
        '
        Me.bbNavBack.Caption = "Back"
        Me.bbNavBack.Id = 11
        Me.bbNavBack.ImageOptions.Image = CType(resources.GetObject("bbNavBack.ImageOptions.Image"), System.Drawing.Image)
        Me.bbNavBack.ImageOptions.ImageIndex = 7
        Me.bbNavBack.ImageOptions.LargeImage = CType(resources.GetObject("bbNavBack.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbNavBack.Name = "bbNavBack"
        Me.bbNavBack.Size = New System.Drawing.Size(0, 32)
        '
        'bbNavPosition
        '
        Me.bbNavPosition.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.bbNavPosition.Caption = "0 of 0"
        Me.bbNavPosition.Id = 12
        Me.bbNavPosition.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bbNavPosition.ItemAppearance.Normal.Options.UseFont = True
        Me.bbNavPosition.Name = "bbNavPosition"
        Me.bbNavPosition.Size = New System.Drawing.Size(45, 0)
        Me.bbNavPosition.Width = 45
        '
        'bbNavNext
        '
        Me.bbNavNext.Caption = "Next"
        Me.bbNavNext.Id = 13
        Me.bbNavNext.ImageOptions.Image = CType(resources.GetObject("bbNavNext.ImageOptions.Image"), System.Drawing.Image)
        Me.bbNavNext.ImageOptions.ImageIndex = 6
        Me.bbNavNext.ImageOptions.LargeImage = CType(resources.GetObject("bbNavNext.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbNavNext.Name = "bbNavNext"
        Me.bbNavNext.Size = New System.Drawing.Size(0, 32)
        '
        'bbNavLast
        '
        Me.bbNavLast.Caption = "Last"
        Me.bbNavLast.Id = 14
        Me.bbNavLast.ImageOptions.Image = CType(resources.GetObject("bbNavLast.ImageOptions.Image"), System.Drawing.Image)
        Me.bbNavLast.ImageOptions.ImageIndex = 5
        Me.bbNavLast.ImageOptions.LargeImage = CType(resources.GetObject("bbNavLast.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbNavLast.Name = "bbNavLast"
        Me.bbNavLast.Size = New System.Drawing.Size(0, 32)
        '
        'bbDateRange
        '
        Me.bbDateRange.Caption = "Dates:"
        Me.bbDateRange.Edit = Me.riccPopupDateRange
        Me.bbDateRange.EditWidth = 150
        Me.bbDateRange.Id = 3
        Me.bbDateRange.Name = "bbDateRange"
        Me.bbDateRange.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.bbDateRange.Size = New System.Drawing.Size(0, 32)
        ToolTipTitleItem90.Text = "Date Range:"
        ToolTipItem90.LeftIndent = 6
        ToolTipItem90.Text = "Select the date range to filter the list."
        SuperToolTip89.Items.Add(ToolTipTitleItem90)
        SuperToolTip89.Items.Add(ToolTipItem90)
        Me.bbDateRange.SuperTip = SuperToolTip89
        '
        'riccPopupDateRange
        '
        Me.riccPopupDateRange.AutoHeight = False
        Me.riccPopupDateRange.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.riccPopupDateRange.Name = "riccPopupDateRange"
        Me.riccPopupDateRange.PopupControl = Me.PopupContainerDateRange
        '
        'bbShowFor
        '
        Me.bbShowFor.Caption = "Show:"
        Me.bbShowFor.Edit = Me.riccPopupShowFor
        Me.bbShowFor.EditWidth = 150
        Me.bbShowFor.Id = 26
        Me.bbShowFor.Name = "bbShowFor"
        Me.bbShowFor.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.bbShowFor.Size = New System.Drawing.Size(0, 32)
        '
        'riccPopupShowFor
        '
        Me.riccPopupShowFor.AutoHeight = False
        Me.riccPopupShowFor.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.riccPopupShowFor.Name = "riccPopupShowFor"
        Me.riccPopupShowFor.PopupControl = Me.PopupContainerShowFor
        '
        'bbLayouts
        '
        Me.bbLayouts.Caption = "Layouts:"
        Me.bbLayouts.Edit = Me.riccPopupLayouts
        Me.bbLayouts.EditWidth = 120
        Me.bbLayouts.Id = 26
        Me.bbLayouts.Name = "bbLayouts"
        Me.bbLayouts.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.bbLayouts.Size = New System.Drawing.Size(0, 32)
        ToolTipTitleItem93.Text = "Column Layouts"
        ToolTipItem94.LeftIndent = 6
        ToolTipItem94.Text = "Select a set of columns to use in the list below."
        SuperToolTip93.Items.Add(ToolTipTitleItem93)
        SuperToolTip93.Items.Add(ToolTipItem94)
        Me.bbLayouts.SuperTip = SuperToolTip93
        '
        'riccPopupLayouts
        '
        Me.riccPopupLayouts.AutoHeight = False
        Me.riccPopupLayouts.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.riccPopupLayouts.Name = "riccPopupLayouts"
        Me.riccPopupLayouts.PopupControl = Me.PopupContainerLayouts
        '
        'bbUsers
        '
        Me.bbUsers.Caption = "Users"
        Me.bbUsers.Id = 120
        Me.bbUsers.ImageOptions.ImageIndex = 47
        Me.bbUsers.Name = "bbUsers"
        Me.bbUsers.Size = New System.Drawing.Size(0, 32)
        ToolTipTitleItem92.Text = "Select users"
        ToolTipItem91.LeftIndent = 6
        ToolTipItem91.Text = "Select users to filter the list."
        SuperToolTip90.Items.Add(ToolTipTitleItem92)
        SuperToolTip90.Items.Add(ToolTipItem91)
        Me.bbUsers.SuperTip = SuperToolTip90
        '
        'bbLookups
        '
        Me.bbLookups.Caption = "Advanced"
        Me.bbLookups.Edit = Me.riccPopupLookups
        Me.bbLookups.EditValue = "All"
        Me.bbLookups.EditWidth = 40
        Me.bbLookups.Id = 188
        Me.bbLookups.Name = "bbLookups"
        Me.bbLookups.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.bbLookups.Size = New System.Drawing.Size(0, 32)
        '
        'riccPopupLookups
        '
        Me.riccPopupLookups.AutoHeight = False
        Me.riccPopupLookups.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.riccPopupLookups.Name = "riccPopupLookups"
        Me.riccPopupLookups.PopupControl = Me.PopupContainerLookups
        '
        'bbAttach
        '
        Me.bbAttach.Caption = "Attach"
        Me.bbAttach.Id = 19
        Me.bbAttach.ImageOptions.ImageIndex = 56
        Me.bbAttach.Name = "bbAttach"
        Me.bbAttach.Size = New System.Drawing.Size(0, 32)
        ToolTipTitleItem94.Text = "Attach to a parent record"
        ToolTipItem92.LeftIndent = 6
        ToolTipItem92.Text = "Attaches to a record in another table creating a parent-child relationship."
        SuperToolTip91.Items.Add(ToolTipTitleItem94)
        SuperToolTip91.Items.Add(ToolTipItem92)
        Me.bbAttach.SuperTip = SuperToolTip91
        '
        'bbOpenParent
        '
        Me.bbOpenParent.Caption = "Open Parent..."
        Me.bbOpenParent.Id = 56
        Me.bbOpenParent.ImageOptions.ImageIndex = 35
        Me.bbOpenParent.Name = "bbOpenParent"
        Me.bbOpenParent.Size = New System.Drawing.Size(0, 32)
        ToolTipTitleItem96.Text = "Opens the parent record"
        ToolTipItem93.LeftIndent = 6
        ToolTipItem93.Text = "Opens the parent form. You can use the 'paper clip' icon to attach to a parent re" &
    "cord."
        SuperToolTip92.Items.Add(ToolTipTitleItem96)
        SuperToolTip92.Items.Add(ToolTipItem93)
        Me.bbOpenParent.SuperTip = SuperToolTip92
        '
        'bbRunMath
        '
        Me.bbRunMath.Caption = "Recalc"
        Me.bbRunMath.Id = 190
        Me.bbRunMath.ImageOptions.ImageIndex = 58
        Me.bbRunMath.Name = "bbRunMath"
        Me.bbRunMath.Size = New System.Drawing.Size(0, 32)
        '
        'bbDocuments
        '
        Me.bbDocuments.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbDocuments.Caption = "Create Document"
        Me.bbDocuments.Id = 20
        Me.bbDocuments.ImageOptions.ImageIndex = 19
        Me.bbDocuments.Name = "bbDocuments"
        Me.bbDocuments.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.bbDocuments.Size = New System.Drawing.Size(28, 32)
        ToolTipTitleItem98.Text = "Create Document"
        ToolTipItem95.LeftIndent = 6
        ToolTipItem95.Text = "Creates a document based on your installed templates."
        SuperToolTip95.Items.Add(ToolTipTitleItem98)
        SuperToolTip95.Items.Add(ToolTipItem95)
        Me.bbDocuments.SuperTip = SuperToolTip95
        '
        'bbExportExcel
        '
        Me.bbExportExcel.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbExportExcel.Caption = "Export"
        Me.bbExportExcel.Id = 158
        Me.bbExportExcel.ImageOptions.ImageIndex = 20
        Me.bbExportExcel.Name = "bbExportExcel"
        Me.bbExportExcel.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.bbExportExcel.Size = New System.Drawing.Size(28, 32)
        '
        'bbReportsSubItems
        '
        Me.bbReportsSubItems.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbReportsSubItems.Caption = "Reports"
        Me.bbReportsSubItems.Id = 221
        Me.bbReportsSubItems.ImageOptions.Image = CType(resources.GetObject("bbReportsSubItems.ImageOptions.Image"), System.Drawing.Image)
        Me.bbReportsSubItems.ImageOptions.LargeImage = CType(resources.GetObject("bbReportsSubItems.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbReportsSubItems.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbReportsCreate), New DevExpress.XtraBars.LinkPersistInfo(Me.bbReportsEdit)})
        Me.bbReportsSubItems.Name = "bbReportsSubItems"
        Me.bbReportsSubItems.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbReportsCreate
        '
        Me.bbReportsCreate.Caption = "Create Report..."
        Me.bbReportsCreate.Id = 222
        Me.bbReportsCreate.Name = "bbReportsCreate"
        '
        'bbReportsEdit
        '
        Me.bbReportsEdit.Caption = "Manager Reports..."
        Me.bbReportsEdit.Id = 223
        Me.bbReportsEdit.Name = "bbReportsEdit"
        '
        'bbNotificationSubItems
        '
        Me.bbNotificationSubItems.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbNotificationSubItems.Caption = "Notifications"
        Me.bbNotificationSubItems.Id = 217
        Me.bbNotificationSubItems.ImageOptions.Image = CType(resources.GetObject("bbNotificationSubItems.ImageOptions.Image"), System.Drawing.Image)
        Me.bbNotificationSubItems.ImageOptions.LargeImage = CType(resources.GetObject("bbNotificationSubItems.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbNotificationSubItems.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbNotificationCreate), New DevExpress.XtraBars.LinkPersistInfo(Me.bbNotificationEdit)})
        Me.bbNotificationSubItems.Name = "bbNotificationSubItems"
        Me.bbNotificationSubItems.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.bbNotificationSubItems.Size = New System.Drawing.Size(100, 0)
        '
        'bbNotificationCreate
        '
        Me.bbNotificationCreate.Caption = "Create Notification..."
        Me.bbNotificationCreate.Id = 218
        Me.bbNotificationCreate.Name = "bbNotificationCreate"
        '
        'bbNotificationEdit
        '
        Me.bbNotificationEdit.Caption = "Manager Notifications.."
        Me.bbNotificationEdit.Id = 219
        Me.bbNotificationEdit.Name = "bbNotificationEdit"
        '
        'bbAlertSubItems
        '
        Me.bbAlertSubItems.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbAlertSubItems.Caption = "Alerts"
        Me.bbAlertSubItems.Id = 213
        Me.bbAlertSubItems.ImageOptions.Image = CType(resources.GetObject("bbAlertSubItems.ImageOptions.Image"), System.Drawing.Image)
        Me.bbAlertSubItems.ImageOptions.LargeImage = CType(resources.GetObject("bbAlertSubItems.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbAlertSubItems.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbAlertCreate), New DevExpress.XtraBars.LinkPersistInfo(Me.bbAlertEdit)})
        Me.bbAlertSubItems.Name = "bbAlertSubItems"
        Me.bbAlertSubItems.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.bbAlertSubItems.Size = New System.Drawing.Size(80, 0)
        ToolTipItem96.Text = "Create and edit reminders"
        SuperToolTip96.Items.Add(ToolTipItem96)
        Me.bbAlertSubItems.SuperTip = SuperToolTip96
        '
        'bbAlertCreate
        '
        Me.bbAlertCreate.Caption = "Create Alert..."
        Me.bbAlertCreate.Id = 214
        Me.bbAlertCreate.Name = "bbAlertCreate"
        '
        'bbAlertEdit
        '
        Me.bbAlertEdit.Caption = "Manage Alerts..."
        Me.bbAlertEdit.Id = 215
        Me.bbAlertEdit.Name = "bbAlertEdit"
        '
        'bbExpand
        '
        Me.bbExpand.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbExpand.Caption = "Expand"
        Me.bbExpand.Id = 210
        Me.bbExpand.ImageOptions.ImageIndex = 34
        Me.bbExpand.Name = "bbExpand"
        Me.bbExpand.Size = New System.Drawing.Size(0, 32)
        ToolTipItem98.Text = "Expand all groups."
        SuperToolTip98.Items.Add(ToolTipItem98)
        Me.bbExpand.SuperTip = SuperToolTip98
        Me.bbExpand.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbCollaspe
        '
        Me.bbCollaspe.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbCollaspe.Caption = "Collaspe"
        Me.bbCollaspe.Id = 209
        Me.bbCollaspe.ImageOptions.ImageIndex = 33
        Me.bbCollaspe.Name = "bbCollaspe"
        Me.bbCollaspe.Size = New System.Drawing.Size(0, 32)
        ToolTipItem99.Text = "Collapse all groups."
        SuperToolTip99.Items.Add(ToolTipItem99)
        Me.bbCollaspe.SuperTip = SuperToolTip99
        Me.bbCollaspe.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbGrouping
        '
        Me.bbGrouping.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbGrouping.Caption = "Grouping"
        Me.bbGrouping.Id = 203
        Me.bbGrouping.ImageOptions.Image = CType(resources.GetObject("bbGrouping.ImageOptions.Image"), System.Drawing.Image)
        Me.bbGrouping.ImageOptions.LargeImage = CType(resources.GetObject("bbGrouping.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbGrouping.Name = "bbGrouping"
        Me.bbGrouping.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.bbGrouping.Size = New System.Drawing.Size(80, 32)
        ToolTipItem100.Text = "Show or hide the grouping panel  at the top of the list."
        SuperToolTip100.Items.Add(ToolTipItem100)
        Me.bbGrouping.SuperTip = SuperToolTip100
        '
        'bbLookupNew
        '
        Me.bbLookupNew.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbLookupNew.Caption = "Lookup"
        Me.bbLookupNew.Id = 160
        Me.bbLookupNew.ImageOptions.Image = CType(resources.GetObject("bbLookupNew.ImageOptions.Image"), System.Drawing.Image)
        Me.bbLookupNew.ImageOptions.ImageIndex = 36
        Me.bbLookupNew.ImageOptions.LargeImage = CType(resources.GetObject("bbLookupNew.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbLookupNew.Name = "bbLookupNew"
        Me.bbLookupNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.bbLookupNew.Size = New System.Drawing.Size(80, 32)
        ToolTipItem101.Text = "Show or hide the advanced filter editor at the top of the list."
        SuperToolTip101.Items.Add(ToolTipItem101)
        Me.bbLookupNew.SuperTip = SuperToolTip101
        '
        'bbFilterRow
        '
        Me.bbFilterRow.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbFilterRow.Caption = "Filter"
        Me.bbFilterRow.Id = 206
        Me.bbFilterRow.ImageOptions.Image = CType(resources.GetObject("bbFilterRow.ImageOptions.Image"), System.Drawing.Image)
        Me.bbFilterRow.ImageOptions.LargeImage = CType(resources.GetObject("bbFilterRow.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbFilterRow.Name = "bbFilterRow"
        Me.bbFilterRow.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.bbFilterRow.Size = New System.Drawing.Size(65, 32)
        ToolTipItem102.Text = "Show or hide the filter row at the top of the list."
        SuperToolTip102.Items.Add(ToolTipItem102)
        Me.bbFilterRow.SuperTip = SuperToolTip102
        '
        'bbOppPostToQuickBooks
        '
        Me.bbOppPostToQuickBooks.Caption = "New Invoice"
        Me.bbOppPostToQuickBooks.Id = 163
        Me.bbOppPostToQuickBooks.ImageOptions.Image = CType(resources.GetObject("bbOppPostToQuickBooks.ImageOptions.Image"), System.Drawing.Image)
        Me.bbOppPostToQuickBooks.ImageOptions.LargeImage = CType(resources.GetObject("bbOppPostToQuickBooks.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbOppPostToQuickBooks.Name = "bbOppPostToQuickBooks"
        Me.bbOppPostToQuickBooks.Size = New System.Drawing.Size(0, 32)
        Me.bbOppPostToQuickBooks.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbLookupAll
        '
        Me.bbLookupAll.Caption = "All"
        Me.bbLookupAll.Id = 160
        Me.bbLookupAll.ImageOptions.Image = CType(resources.GetObject("bbLookupAll.ImageOptions.Image"), System.Drawing.Image)
        Me.bbLookupAll.ImageOptions.ImageIndex = 36
        Me.bbLookupAll.ImageOptions.LargeImage = CType(resources.GetObject("bbLookupAll.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbLookupAll.Name = "bbLookupAll"
        Me.bbLookupAll.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.bbLookupAll.Size = New System.Drawing.Size(0, 32)
        '
        'bbOppConvertToProject
        '
        Me.bbOppConvertToProject.Caption = "Convert To Project"
        Me.bbOppConvertToProject.Id = 164
        Me.bbOppConvertToProject.Name = "bbOppConvertToProject"
        Me.bbOppConvertToProject.Size = New System.Drawing.Size(0, 32)
        Me.bbOppConvertToProject.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbNew
        '
        Me.bbNew.Caption = "New"
        Me.bbNew.Id = 16
        Me.bbNew.ImageOptions.ImageIndex = 22
        Me.bbNew.Name = "bbNew"
        Me.bbNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.bbNew.Size = New System.Drawing.Size(0, 32)
        ToolTipTitleItem104.Text = "Lookup records"
        ToolTipItem104.LeftIndent = 6
        ToolTipItem104.Text = "Lookup All records"
        SuperToolTip104.Items.Add(ToolTipTitleItem104)
        SuperToolTip104.Items.Add(ToolTipItem104)
        Me.bbNew.SuperTip = SuperToolTip104
        '
        'bbSave
        '
        Me.bbSave.Caption = "Save"
        Me.bbSave.Id = 18
        Me.bbSave.ImageOptions.ImageIndex = 10
        Me.bbSave.Name = "bbSave"
        ToolTipTitleItem106.Text = "Save changes"
        ToolTipItem106.LeftIndent = 6
        ToolTipItem106.Text = "Save changes to the current record."
        SuperToolTip106.Items.Add(ToolTipTitleItem106)
        SuperToolTip106.Items.Add(ToolTipItem106)
        Me.bbSave.SuperTip = SuperToolTip106
        Me.bbSave.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'bbFields
        '
        Me.bbFields.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbFields.Caption = "Fields"
        Me.bbFields.Id = 195
        Me.bbFields.ImageOptions.Image = CType(resources.GetObject("bbFields.ImageOptions.Image"), System.Drawing.Image)
        Me.bbFields.ImageOptions.LargeImage = CType(resources.GetObject("bbFields.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbFields.Name = "bbFields"
    End Sub

End Class
