Imports DevExpress.XtraReports.Design
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraReports.UserDesigner
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports Microsoft.Office.Interop

Partial Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportDesigner))
        '
        'queryBuilderTables
        '
        Me.queryBuilderTables.FieldListOptions.MarkColumnOptions.Width = 10
        Me.queryBuilderTables.FieldListOptions.NameColumnOptions.Color = System.Drawing.SystemColors.WindowText
        Me.queryBuilderTables.FieldListOptions.NameColumnOptions.PKColor = System.Drawing.SystemColors.WindowText
        Me.queryBuilderTables.FieldListOptions.NameColumnOptions.Width = 250
        Me.queryBuilderTables.FieldListOptions.SortType = ActiveDatabaseSoftware.ActiveQueryBuilder.FieldListSortType.Ascending
        Me.queryBuilderTables.FieldListOptions.TypeColumnOptions.Color = System.Drawing.SystemColors.GrayText
        Me.queryBuilderTables.FieldListOptions.TypeColumnOptions.Margin = 3
        Me.queryBuilderTables.FlatBorders = True
        Me.queryBuilderTables.FocusedDiagramObjectColor = System.Drawing.SystemColors.Window
        Me.queryBuilderTables.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.queryBuilderTables.LinkOptions.CreateLinksFromRelations = False
        Me.queryBuilderTables.Location = New System.Drawing.Point(0, 0)
        Me.queryBuilderTables.MaxDiagramObjectHeight = 200
        Me.queryBuilderTables.MetadataProvider = Me.oledbMetadataProvider1
        Me.queryBuilderTables.MetadataTreeOptions.DatabaseImageIndex = 6
        Me.queryBuilderTables.MetadataTreeOptions.ImageList = Me.ImageListMetadataTree
        Me.queryBuilderTables.MetadataTreeOptions.ProceduresNodeImageIndex = 4
        Me.queryBuilderTables.MetadataTreeOptions.ProceduresNodeText = Nothing
        Me.queryBuilderTables.MetadataTreeOptions.SchemaImageIndex = 5
        Me.queryBuilderTables.MetadataTreeOptions.ShowUserProcedures = False
        Me.queryBuilderTables.MetadataTreeOptions.SortingType = ActiveDatabaseSoftware.ActiveQueryBuilder.ObjectsSortingType.Ascending
        Me.queryBuilderTables.MetadataTreeOptions.SynonymsNodeText = Nothing
        Me.queryBuilderTables.MetadataTreeOptions.SystemProceduresImageIndex = 2
        Me.queryBuilderTables.MetadataTreeOptions.SystemTablesImageIndex = 0
        Me.queryBuilderTables.MetadataTreeOptions.SystemViewsImageIndex = 1
        Me.queryBuilderTables.MetadataTreeOptions.TablesNodeImageIndex = 4
        Me.queryBuilderTables.MetadataTreeOptions.TablesNodeText = Nothing
        Me.queryBuilderTables.MetadataTreeOptions.TreeWidth = 200
        Me.queryBuilderTables.MetadataTreeOptions.UserProceduresImageIndex = 2
        Me.queryBuilderTables.MetadataTreeOptions.UserTablesImageIndex = 0
        Me.queryBuilderTables.MetadataTreeOptions.UserViewsImageIndex = 1
        Me.queryBuilderTables.MetadataTreeOptions.ViewsNodeImageIndex = 4
        Me.queryBuilderTables.MetadataTreeOptions.ViewsNodeText = Nothing
        Me.queryBuilderTables.Name = "queryBuilderTables"
        Me.queryBuilderTables.QueryStructureTreeOptions.FieldImageIndex = 8
        Me.queryBuilderTables.QueryStructureTreeOptions.FieldsImageIndex = 7
        Me.queryBuilderTables.QueryStructureTreeOptions.FieldsNodeText = "Expressions"
        Me.queryBuilderTables.QueryStructureTreeOptions.FromImageIndex = 4
        Me.queryBuilderTables.QueryStructureTreeOptions.FromNodeText = "Objects"
        Me.queryBuilderTables.QueryStructureTreeOptions.FromObjImageIndex = 0
        Me.queryBuilderTables.QueryStructureTreeOptions.ImageList = Nothing
        Me.queryBuilderTables.QueryStructureTreeOptions.QueriesImageIndex = 3
        Me.queryBuilderTables.QueryStructureTreeOptions.TreeVisible = False
        Me.queryBuilderTables.QueryStructureTreeOptions.UnionsNodeText = "Unions"
        Me.queryBuilderTables.Size = New System.Drawing.Size(345, 277)
        Me.queryBuilderTables.SleepModeText = Nothing
        Me.queryBuilderTables.SnapSize = New System.Drawing.Size(5, 5)
        Me.queryBuilderTables.SyntaxProvider = Me.MssqlSyntaxProvider1
        Me.queryBuilderTables.TabIndex = 6
        Me.queryBuilderTables.TreeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.queryBuilderTables.UnionNavBarVisible = False
        '
        'SplitContainerTableBuilderBottom
        '
        Me.SplitContainerTableBuilderBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerTableBuilderBottom.Location = New System.Drawing.Point(0, 32)
        Me.SplitContainerTableBuilderBottom.Name = "SplitContainerTableBuilderBottom"
        Me.SplitContainerTableBuilderBottom.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerTableBuilderBottom.Panel2
        '
        Me.SplitContainerTableBuilderBottom.Panel2.Controls.Add(Me.uiBtnExportXMLTables)
        Me.SplitContainerTableBuilderBottom.Panel2.Controls.Add(Me.uiBtnExportExcelTables)
        Me.SplitContainerTableBuilderBottom.Panel2.Controls.Add(Me.GridEXResultsTable)
        Me.SplitContainerTableBuilderBottom.Size = New System.Drawing.Size(345, 241)
        Me.SplitContainerTableBuilderBottom.SplitterDistance = 175
        Me.SplitContainerTableBuilderBottom.TabIndex = 0
        '
        'uiBtnExportXMLTables
        '
        Me.uiBtnExportXMLTables.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnExportXMLTables.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uiBtnExportXMLTables.Font = New System.Drawing.Font("MS Outlook", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnExportXMLTables.Location = New System.Drawing.Point(112, 43)
        Me.uiBtnExportXMLTables.Name = "uiBtnExportXMLTables"
        Me.uiBtnExportXMLTables.Size = New System.Drawing.Size(117, 19)
        Me.uiBtnExportXMLTables.TabIndex = 9
        Me.uiBtnExportXMLTables.Text = "Export To XML"
        Me.uiBtnExportXMLTables.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.uiBtnExportXMLTables.UseVisualStyleBackColor = True
        '
        'uiBtnExportExcelTables
        '
        Me.uiBtnExportExcelTables.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnExportExcelTables.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uiBtnExportExcelTables.Font = New System.Drawing.Font("MS Outlook", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uiBtnExportExcelTables.Location = New System.Drawing.Point(228, 43)
        Me.uiBtnExportExcelTables.Name = "uiBtnExportExcelTables"
        Me.uiBtnExportExcelTables.Size = New System.Drawing.Size(117, 19)
        Me.uiBtnExportExcelTables.TabIndex = 8
        Me.uiBtnExportExcelTables.Text = "Export To Excel"
        Me.uiBtnExportExcelTables.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.uiBtnExportExcelTables.UseVisualStyleBackColor = True
        '
        'GridEXResultsTable
        '
        Me.GridEXResultsTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXResultsTable.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEXResultsTable.GroupByBoxVisible = False
        Me.GridEXResultsTable.Location = New System.Drawing.Point(0, 0)
        Me.GridEXResultsTable.Name = "GridEXResultsTable"
        Me.GridEXResultsTable.RecordNavigator = True
        Me.GridEXResultsTable.Size = New System.Drawing.Size(345, 62)
        Me.GridEXResultsTable.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.chkSystemTables)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(345, 32)
        Me.Panel2.TabIndex = 5
        '
        'chkSystemTables
        '
        Me.chkSystemTables.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSystemTables.AutoSize = True
        Me.chkSystemTables.Location = New System.Drawing.Point(237, 7)
        Me.chkSystemTables.Name = "chkSystemTables"
        Me.chkSystemTables.Size = New System.Drawing.Size(97, 17)
        Me.chkSystemTables.TabIndex = 7
        Me.chkSystemTables.Text = "Show all tables"
        Me.chkSystemTables.UseVisualStyleBackColor = True
        '
        'imageList16
        '
        Me.imageList16.ImageStream = CType(resources.GetObject("imageList16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList16.TransparentColor = System.Drawing.Color.Magenta
        Me.imageList16.Images.SetKeyName(0, "0.bmp")
        Me.imageList16.Images.SetKeyName(1, "1.bmp")
        Me.imageList16.Images.SetKeyName(2, "2.bmp")
        Me.imageList16.Images.SetKeyName(3, "3.bmp")
        Me.imageList16.Images.SetKeyName(4, "4.bmp")
        Me.imageList16.Images.SetKeyName(5, "5.bmp")
        Me.imageList16.Images.SetKeyName(6, "6.bmp")
        Me.imageList16.Images.SetKeyName(7, "7.bmp")
        Me.imageList16.Images.SetKeyName(8, "8.bmp")
        '
        'plainTextSQLBuilder1
        '
        Me.plainTextSQLBuilder1.KeywordFormat = ActiveDatabaseSoftware.ActiveQueryBuilder.KeywordFormat.UpperCase
        Me.plainTextSQLBuilder1.QueryBuilder = Me.QueryBuilder1
        '
        'panelDashboard
        '
        Me.panelDashboard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.panelDashboard.BackColor = System.Drawing.SystemColors.ControlLight
        Me.panelDashboard.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelDashboard.Controls.Add(Me.GridEXDashboard)
        Me.panelDashboard.Controls.Add(Me.Panel4)
        Me.panelDashboard.Controls.Add(Me.Panel5)
        Me.panelDashboard.Controls.Add(Me.Panel3)
        Me.panelDashboard.Location = New System.Drawing.Point(99, 65)
        Me.panelDashboard.Name = "panelDashboard"
        Me.panelDashboard.Size = New System.Drawing.Size(120, 160)
        Me.panelDashboard.TabIndex = 18
        '
        'GridEXDashboard
        '
        Me.GridEXDashboard.AllowCardSizing = False
        Me.GridEXDashboard.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEXDashboard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXDashboard.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.GridEXDashboard.FocusCellFormatStyle.BackColorGradient = System.Drawing.SystemColors.Highlight
        Me.GridEXDashboard.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GridEXDashboard.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEXDashboard.GroupByBoxVisible = False
        Me.GridEXDashboard.Location = New System.Drawing.Point(0, 73)
        Me.GridEXDashboard.Name = "GridEXDashboard"
        Me.GridEXDashboard.RecordNavigator = True
        Me.GridEXDashboard.Size = New System.Drawing.Size(116, 50)
        Me.GridEXDashboard.TabIndex = 17
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Controls.Add(Me.CheckBox1)
        Me.Panel4.Controls.Add(Me.TextBox2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 123)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(116, 33)
        Me.Panel4.TabIndex = 16
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(-16, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(122, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Math Options"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(10, 10)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(116, 17)
        Me.CheckBox1.TabIndex = 2
        Me.CheckBox1.Text = "Display footer text"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(130, 7)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(48, 21)
        Me.TextBox2.TabIndex = 2
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.Info
        Me.Panel5.Controls.Add(Me.chkAutoReziseColumnsDashboard)
        Me.Panel5.Controls.Add(Me.uiBtnFiltersDashboard)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 33)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(116, 40)
        Me.Panel5.TabIndex = 16
        '
        'chkAutoReziseColumnsDashboard
        '
        Me.chkAutoReziseColumnsDashboard.AutoSize = True
        Me.chkAutoReziseColumnsDashboard.Location = New System.Drawing.Point(604, 12)
        Me.chkAutoReziseColumnsDashboard.Name = "chkAutoReziseColumnsDashboard"
        Me.chkAutoReziseColumnsDashboard.Size = New System.Drawing.Size(62, 17)
        Me.chkAutoReziseColumnsDashboard.TabIndex = 4
        Me.chkAutoReziseColumnsDashboard.Text = "Best Fit"
        Me.chkAutoReziseColumnsDashboard.UseVisualStyleBackColor = True
        '
        'uiBtnFiltersDashboard
        '
        Me.uiBtnFiltersDashboard.Location = New System.Drawing.Point(10, 8)
        Me.uiBtnFiltersDashboard.Name = "uiBtnFiltersDashboard"
        Me.uiBtnFiltersDashboard.Size = New System.Drawing.Size(75, 23)
        Me.uiBtnFiltersDashboard.TabIndex = 4
        Me.uiBtnFiltersDashboard.Text = "Filters"
        Me.uiBtnFiltersDashboard.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.uiBtnDashDesigneColumns)
        Me.Panel3.Controls.Add(Me.CheckBox2)
        Me.Panel3.Controls.Add(Me.TextBox1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(116, 33)
        Me.Panel3.TabIndex = 15
        '
        'uiBtnDashDesigneColumns
        '
        Me.uiBtnDashDesigneColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnDashDesigneColumns.Location = New System.Drawing.Point(-16, 5)
        Me.uiBtnDashDesigneColumns.Name = "uiBtnDashDesigneColumns"
        Me.uiBtnDashDesigneColumns.Size = New System.Drawing.Size(122, 23)
        Me.uiBtnDashDesigneColumns.TabIndex = 0
        Me.uiBtnDashDesigneColumns.Text = "Customize Columns"
        Me.uiBtnDashDesigneColumns.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(10, 10)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(120, 17)
        Me.CheckBox2.TabIndex = 3
        Me.CheckBox2.Text = "Display header text"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(130, 7)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(48, 21)
        Me.TextBox1.TabIndex = 0
        '
        'XtraTabControlDashboard
        '
        Me.XtraTabControlDashboard.Location = New System.Drawing.Point(867, 173)
        Me.XtraTabControlDashboard.LookAndFeel.UseWindowsXPTheme = True
        Me.XtraTabControlDashboard.Name = "XtraTabControlDashboard"
        Me.XtraTabControlDashboard.SelectedTabPage = Me.XtraTabPageDashboard
        Me.XtraTabControlDashboard.Size = New System.Drawing.Size(332, 306)
        Me.XtraTabControlDashboard.TabIndex = 23
        Me.XtraTabControlDashboard.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPageDashboard})
        Me.XtraTabControlDashboard.Visible = False
        '
        'XtraTabPageDashboard
        '
        Me.XtraTabPageDashboard.Controls.Add(Me.panelDashboard)
        Me.XtraTabPageDashboard.Controls.Add(Me.TabControlDashboard)
        Me.XtraTabPageDashboard.Name = "XtraTabPageDashboard"
        Me.XtraTabPageDashboard.Size = New System.Drawing.Size(326, 280)
        Me.XtraTabPageDashboard.Text = "XtraTabPageDashboard"
        '
        'TabControlDashboard
        '
        Me.TabControlDashboard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControlDashboard.BackColor = System.Drawing.Color.Empty
        Me.TabControlDashboard.ForeColor = System.Drawing.Color.Empty
        Me.TabControlDashboard.IsMetric = False
        Me.TabControlDashboard.Location = New System.Drawing.Point(0, 0)
        Me.TabControlDashboard.Name = "TabControlDashboard"
        Me.TabControlDashboard.PageBorderColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.TabControlDashboard.Size = New System.Drawing.Size(344, 297)
        Me.TabControlDashboard.TabIndex = 28
        Me.TabControlDashboard.TooltipFont = New System.Drawing.Font("Tahoma", 8.25!)
        '
        'frmReportDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1211, 779)
        Me.Controls.Add(Me.XtraTabControlDashboard)
        Me.Controls.Add(Me.pnlContainerFillTables)
        Me.Controls.Add(Me.pnlContainerFillQuery)
        Me.Controls.Add(Me.panelContainer3)
        Me.Controls.Add(Me.panelContainer2)
        Me.Controls.Add(Me.RibbonStatusBar1)
        Me.Controls.Add(Me.RibbonControl)
        Me.IsMdiContainer = True
        Me.Name = "frmReportDesigner"
        Me.Ribbon = Me.RibbonControl
        Me.StatusBar = Me.RibbonStatusBar1
        Me.Text = "Report Designer"
        CType(Me.XrDesignRibbonController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ApplicationMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RecentlyUsedItemsComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DesignRepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XrDesignDockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelContainer2.ResumeLayout(False)
        Me.FieldListDockPanel1.ResumeLayout(False)
        Me.ReportExplorerDockPanel1.ResumeLayout(False)
        Me.ToolBoxDockPanel1.ResumeLayout(False)
        Me.PropertyGridDockPanel1.ResumeLayout(False)
        Me.panelContainer3.ResumeLayout(False)
        Me.GroupAndSortDockPanel1.ResumeLayout(False)
        Me.ErrorListDockPanel1.ResumeLayout(False)
        CType(Me.XrTabbedMdiManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContainerFillQuery.Panel1.ResumeLayout(False)
        Me.pnlContainerFillQuery.Panel2.ResumeLayout(False)
        Me.pnlContainerFillQuery.ResumeLayout(False)
        Me.SplitContainerBottom.Panel1.ResumeLayout(False)
        Me.SplitContainerBottom.Panel2.ResumeLayout(False)
        Me.SplitContainerBottom.ResumeLayout(False)
        CType(Me.GridEXResultsQuery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContainerFillTables.ResumeLayout(False)
        Me.SplitContainerTableBuilder.Panel1.ResumeLayout(False)
        Me.SplitContainerTableBuilder.Panel2.ResumeLayout(False)
        Me.SplitContainerTableBuilder.ResumeLayout(False)
        Me.SplitContainerTableBuilderBottom.Panel2.ResumeLayout(False)
        Me.SplitContainerTableBuilderBottom.ResumeLayout(False)
        CType(Me.GridEXResultsTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.panelDashboard.ResumeLayout(False)
        CType(Me.GridEXDashboard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.XtraTabControlDashboard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControlDashboard.ResumeLayout(False)
        Me.XtraTabPageDashboard.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
