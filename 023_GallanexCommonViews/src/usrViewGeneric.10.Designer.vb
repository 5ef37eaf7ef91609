Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrViewGeneric))
        '
        'PopupMenuPanelCustom1
        '
        Me.PopupMenuPanelCustom1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbSelectAll), New DevExpress.XtraBars.LinkPersistInfo(Me.bbSelectNone), New DevExpress.XtraBars.LinkPersistInfo(Me.bbRefreshPanels, True)})
        Me.PopupMenuPanelCustom1.Manager = Me.BarManager
        Me.PopupMenuPanelCustom1.Name = "PopupMenuPanelCustom1"
        '
        'PopupMenuPanelCustom2
        '
        Me.PopupMenuPanelCustom2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbSelectAll), New DevExpress.XtraBars.LinkPersistInfo(Me.bbSelectNone), New DevExpress.XtraBars.LinkPersistInfo(Me.bbRefreshPanels, True)})
        Me.PopupMenuPanelCustom2.Manager = Me.BarManager
        Me.PopupMenuPanelCustom2.Name = "PopupMenuPanelCustom2"
        '
        'PopupMenuACTCompanies
        '
        Me.PopupMenuACTCompanies.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbNew), New DevExpress.XtraBars.LinkPersistInfo(Me.bbEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.bbDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.bbDuplicate), New DevExpress.XtraBars.LinkPersistInfo(Me.bbGoToContactSingle, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbLookup), New DevExpress.XtraBars.LinkPersistInfo(Me.bbOmitSelected), New DevExpress.XtraBars.LinkPersistInfo(Me.bbLookupSelected), New DevExpress.XtraBars.LinkPersistInfo(Me.bbData, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbCustomizeColumns, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbColumnOptions), New DevExpress.XtraBars.LinkPersistInfo(Me.bbSort), New DevExpress.XtraBars.LinkPersistInfo(Me.bbExpandAll), New DevExpress.XtraBars.LinkPersistInfo(Me.bbCollapseAll), New DevExpress.XtraBars.LinkPersistInfo(Me.bbAttachCompanyToOpportunity, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbResetPanels), New DevExpress.XtraBars.LinkPersistInfo(Me.bbPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.bbRefresh)})
        Me.PopupMenuACTCompanies.Manager = Me.BarManager
        Me.PopupMenuACTCompanies.Name = "PopupMenuACTCompanies"
        '
        'PopupMenuPanelGeneric
        '
        Me.PopupMenuPanelGeneric.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbSelectAll), New DevExpress.XtraBars.LinkPersistInfo(Me.bbSelectNone), New DevExpress.XtraBars.LinkPersistInfo(Me.bbRefreshPanels, True)})
        Me.PopupMenuPanelGeneric.Manager = Me.BarManager
        Me.PopupMenuPanelGeneric.Name = "PopupMenuPanelGeneric"
        '
        'PopupMenuPicklist
        '
        Me.PopupMenuPicklist.Manager = Me.BarManager
        Me.PopupMenuPicklist.Name = "PopupMenuPicklist"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 132
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'PopupMenuCutPaste
        '
        Me.PopupMenuCutPaste.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbCut), New DevExpress.XtraBars.LinkPersistInfo(Me.bbCopy), New DevExpress.XtraBars.LinkPersistInfo(Me.bbPaste), New DevExpress.XtraBars.LinkPersistInfo(Me.bbSelectAllText), New DevExpress.XtraBars.LinkPersistInfo(Me.bbClearText, True)})
        Me.PopupMenuCutPaste.Manager = Me.BarManager
        Me.PopupMenuCutPaste.Name = "PopupMenuCutPaste"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarButtonItem2.Caption = "Preview"
        Me.BarButtonItem2.Id = 193
        Me.BarButtonItem2.ImageOptions.Image = CType(resources.GetObject("BarButtonItem2.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BarSubItem1.Caption = "Notifications"
        Me.BarSubItem1.Id = 217
        Me.BarSubItem1.ImageOptions.Image = CType(resources.GetObject("BarSubItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.BarSubItem1.ImageOptions.LargeImage = CType(resources.GetObject("BarSubItem1.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbNotificationCreate), New DevExpress.XtraBars.LinkPersistInfo(Me.bbNotificationEdit)})
        Me.BarSubItem1.Name = "BarSubItem1"
        Me.BarSubItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.BarSubItem1.Size = New System.Drawing.Size(100, 0)
        '
        'usrViewGeneric
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.SplitContainerGrid)
        Me.Controls.Add(Me.UiPanelPreview)
        Me.Controls.Add(Me.UiPanelGroupTop)
        Me.Controls.Add(Me.UiPanelGroupBottom)
        Me.Controls.Add(Me.pnlSliderStyle)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.Name = "usrViewGeneric"
        Me.Size = New System.Drawing.Size(1925, 450)
        CType(Me.oDSEntityItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EntityItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChildItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelTagMode.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.pnlCloseTag.ResumeLayout(False)
        CType(Me.UIPanelManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UiPanelGroupBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiPanelGroupBottom.ResumeLayout(False)
        CType(Me.uiPanelDates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelDates.ResumeLayout(False)
        Me.uiPanelDateRangeContainer.ResumeLayout(False)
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
        CType(Me.uiPanelColorRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelColorRules.ResumeLayout(False)
        Me.uiPnlColorRulesContainer.ResumeLayout(False)
        Me.pnlColorRulesFIll.ResumeLayout(False)
        CType(Me.GridEX_ColorRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlColorRulesTop.ResumeLayout(False)
        CType(Me.UiPanelGroupTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiPanelGroupTop.ResumeLayout(False)
        CType(Me.uiPanelPivot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelPivot.ResumeLayout(False)
        CType(Me.uiPanelChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelChart.ResumeLayout(False)
        CType(Me.UiPanelPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UiPanelPreview.ResumeLayout(False)
        Me.uiPanelPreviewContainer.ResumeLayout(False)
        Me.pnlPreviewTop.ResumeLayout(False)
        Me.uiPanelSubEntityList.ResumeLayout(False)
        CType(Me.PopupContainerLookups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupContainerLookups.ResumeLayout(False)
        CType(Me.lstLookups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupContainerDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupContainerDateRange.ResumeLayout(False)
        CType(Me.lstDateRanges, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel17.ResumeLayout(False)
        CType(Me.PopupContainerLayouts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupContainerLayouts.ResumeLayout(False)
        CType(Me.lstLayouts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel16.ResumeLayout(False)
        CType(Me.PopupContainerShowFor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupContainerShowFor.ResumeLayout(False)
        CType(Me.lstShowFor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPullRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPullDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerGrid.Panel1.ResumeLayout(False)
        Me.SplitContainerGrid.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerGrid.ResumeLayout(False)
        CType(Me.pbPullLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPullUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelFilter.ResumeLayout(False)
        Me.pnlFilterLabel.ResumeLayout(False)
        Me.pnlFilterButtons.ResumeLayout(False)
        Me.pnlCloseFilter.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.pnlSliderStyle.ResumeLayout(False)
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riccPopupDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riccPopupShowFor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riccPopupLayouts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.riccPopupLookups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarAndDockingController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuPanelDates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuGeneric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuACTContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuACTGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuACTActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuACTOpportunities, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuPanelUsersTeams, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuPanelCustom1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuPanelCustom2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuACTCompanies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuPanelGeneric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuPicklist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuCutPaste, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
