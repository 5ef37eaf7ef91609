Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    Private Sub InitializeComponentPart5()
        Me.Panel15.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel15.Location = New System.Drawing.Point(0, 44)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(167, 1)
        Me.Panel15.TabIndex = 14
        '
        'lblFilterCount
        '
        Me.lblFilterCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFilterCount.BackColor = System.Drawing.Color.Transparent
        Me.lblFilterCount.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilterCount.Location = New System.Drawing.Point(9, 7)
        Me.lblFilterCount.Name = "lblFilterCount"
        Me.lblFilterCount.Size = New System.Drawing.Size(152, 35)
        Me.lblFilterCount.TabIndex = 13
        Me.lblFilterCount.Tag = ""
        Me.lblFilterCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlCloseFilter
        '
        Me.pnlCloseFilter.BackColor = System.Drawing.Color.Transparent
        Me.pnlCloseFilter.Controls.Add(Me.Panel13)
        Me.pnlCloseFilter.Controls.Add(Me.btnCloseFilter)
        Me.pnlCloseFilter.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlCloseFilter.Location = New System.Drawing.Point(167, 0)
        Me.pnlCloseFilter.Name = "pnlCloseFilter"
        Me.pnlCloseFilter.Size = New System.Drawing.Size(43, 45)
        Me.pnlCloseFilter.TabIndex = 1
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel13.Location = New System.Drawing.Point(0, 44)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(43, 1)
        Me.Panel13.TabIndex = 10
        '
        'btnCloseFilter
        '
        Me.btnCloseFilter.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnCloseFilter.Appearance.Options.UseFont = True
        Me.btnCloseFilter.ImageIndex = 1
        Me.btnCloseFilter.Location = New System.Drawing.Point(10, 10)
        Me.btnCloseFilter.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnCloseFilter.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCloseFilter.Name = "btnCloseFilter"
        Me.btnCloseFilter.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnCloseFilter.ShowArrowButton = False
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
        Me.Label1.ImageKey = "tb_Query16.png"
        Me.Label1.ImageList = Me.imgMenu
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
        Me.Panel6.Size = New System.Drawing.Size(1112, 1)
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
        'mnuTagMode3
        '
        Me.mnuTagMode3.Key = "mnuTagMode"
        Me.mnuTagMode3.Name = "mnuTagMode3"
        Me.mnuTagMode3.Text = "Tag"
        '
        'mnuGroupBy1
        '
        Me.mnuGroupBy1.Key = "mnuGroupBy"
        Me.mnuGroupBy1.Name = "mnuGroupBy1"
        Me.mnuGroupBy1.Text = "Group"
        '
        'mnuExport2Excel5
        '
        Me.mnuExport2Excel5.Key = "mnuExport2Excel"
        Me.mnuExport2Excel5.Name = "mnuExport2Excel5"
        Me.mnuExport2Excel5.Text = "Excel"
        '
        'mnuShowChart1
        '
        Me.mnuShowChart1.Key = "mnuShowChart"
        Me.mnuShowChart1.Name = "mnuShowChart1"
        Me.mnuShowChart1.Visible = Janus.Windows.UI.InheritableBoolean.[True]
        '
        'mnuShowTotalRow1
        '
        Me.mnuShowTotalRow1.Key = "mnuShowTotalRow"
        Me.mnuShowTotalRow1.Name = "mnuShowTotalRow1"
        '
        'pnlSliderStyle
        '
        Me.pnlSliderStyle.BackColor = System.Drawing.Color.Transparent
        Me.pnlSliderStyle.Controls.Add(Me.UiBtnStylePivot)
        Me.pnlSliderStyle.Controls.Add(Me.UiBtnStyleChart)
        Me.pnlSliderStyle.Controls.Add(Me.UiBtnStyleList)
        Me.pnlSliderStyle.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSliderStyle.Location = New System.Drawing.Point(1114, 56)
        Me.pnlSliderStyle.Name = "pnlSliderStyle"
        Me.pnlSliderStyle.Size = New System.Drawing.Size(16, 604)
        Me.pnlSliderStyle.TabIndex = 0
        Me.pnlSliderStyle.Visible = False
        '
        'UiBtnStylePivot
        '
        Me.UiBtnStylePivot.ImageKey = "tb_Pivot.png"
        Me.UiBtnStylePivot.ImageList = Me.imgMenu
        Me.UiBtnStylePivot.Location = New System.Drawing.Point(0, 34)
        Me.UiBtnStylePivot.Name = "UiBtnStylePivot"
        Me.UiBtnStylePivot.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Office2007
        Me.UiBtnStylePivot.Size = New System.Drawing.Size(16, 16)
        Me.UiBtnStylePivot.TabIndex = 3
        Me.UiBtnStylePivot.VisualStyle = Janus.Windows.UI.VisualStyle.OneNote2007
        '
        'UiBtnStyleChart
        '
        Me.UiBtnStyleChart.ButtonStyle = Janus.Windows.EditControls.ButtonStyle.Button
        Me.UiBtnStyleChart.ImageKey = "tb_Chart.png"
        Me.UiBtnStyleChart.ImageList = Me.imgMenu
        Me.UiBtnStyleChart.Location = New System.Drawing.Point(0, 17)
        Me.UiBtnStyleChart.Name = "UiBtnStyleChart"
        Me.UiBtnStyleChart.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Office2007
        Me.UiBtnStyleChart.Size = New System.Drawing.Size(16, 16)
        Me.UiBtnStyleChart.TabIndex = 2
        Me.UiBtnStyleChart.VisualStyle = Janus.Windows.UI.VisualStyle.OneNote2007
        '
        'UiBtnStyleList
        '
        Me.UiBtnStyleList.ImageKey = "tb_ViewList.png"
        Me.UiBtnStyleList.ImageList = Me.imgMenu
        Me.UiBtnStyleList.Location = New System.Drawing.Point(0, 0)
        Me.UiBtnStyleList.Name = "UiBtnStyleList"
        Me.UiBtnStyleList.OfficeColorScheme = Janus.Windows.UI.OfficeColorScheme.Office2007
        Me.UiBtnStyleList.Size = New System.Drawing.Size(16, 16)
        Me.UiBtnStyleList.TabIndex = 1
        Me.UiBtnStyleList.VisualStyle = Janus.Windows.UI.VisualStyle.OneNote2007
        '
        'usrViewGeneric
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.SplitContainerGrid)
        Me.Controls.Add(Me.UiPanelGroup1)
        Me.Controls.Add(Me.UiPanelGroup2)
        Me.Controls.Add(Me.pnlSliderStyle)
        Me.Controls.Add(Me.TopRebar1)
        Me.DoubleBuffered = True
        Me.Name = "usrViewGeneric"
        Me.Size = New System.Drawing.Size(1130, 660)
        CType(Me.UiCommandManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiToolbarV5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiToolbarACT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuGeneric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuPanelUsersTeams, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuPanelDates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuPanelGeneric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuPanelCustom1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuPanelCustom2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuACTContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuACTCompanies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuACTGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuACTOpportunities, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuACTActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuPicklist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRebar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopRebar1.ResumeLayout(False)
        CType(Me.oDSEntityItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EntityItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChildItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelTagMode.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.pnlCloseTag.ResumeLayout(False)
        CType(Me.UIPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiPanelGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiPanelGroup2.ResumeLayout(False)
        CType(Me.uiPanelDates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelDates.ResumeLayout(False)
        Me.uiPanelDateRangeContainer.ResumeLayout(False)
        CType(Me.GridEX_DateRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelUsers.ResumeLayout(False)
        Me.uiPanelUsersContainer.ResumeLayout(False)
        CType(Me.GridEX_AvailUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelCustom1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelCustom1.ResumeLayout(False)
        Me.uiPanelCustom1Container.ResumeLayout(False)
        CType(Me.GridEX_Custom1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelCustom2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelCustom2.ResumeLayout(False)
        Me.uiPanelCustom2Container.ResumeLayout(False)
        CType(Me.GridEX_Custom2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPanelQuery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelQuery.ResumeLayout(False)
        Me.uiPanelQueryContainer.ResumeLayout(False)
        Me.pnlQuery.ResumeLayout(False)
        CType(Me.GridEX_Queries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.uiPanelColorRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelColorRules.ResumeLayout(False)
        Me.uiPnlColorRulesContainer.ResumeLayout(False)
        CType(Me.GridEX_ColorRules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiPanelGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiPanelGroup1.ResumeLayout(False)
        CType(Me.uiPanelPivot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelPivot.ResumeLayout(False)
        CType(Me.uiPanelChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelChart.ResumeLayout(False)
        Me.uiPanelSubEntityList.ResumeLayout(False)
        CType(Me.pbPullRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPullDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerGrid.Panel1.ResumeLayout(False)
        Me.SplitContainerGrid.Panel2.ResumeLayout(False)
        Me.SplitContainerGrid.ResumeLayout(False)
        CType(Me.pbPullLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPullUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelFilter.ResumeLayout(False)
        Me.pnlFilterLabel.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.pnlCloseFilter.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.pnlSliderStyle.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
