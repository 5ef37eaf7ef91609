Partial Class frmReportDesigner
	Inherits System.Windows.Forms.Form

    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportDesigner))
        Me.TabbedView76.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView75.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView74.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView73.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView72.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView71.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView70.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView69.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView68.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView67.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView66.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView65.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView64.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView63.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView62.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView61.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView60.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView59.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView58.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView57.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView56.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView55.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView54.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView53.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView52.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView51.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView50.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView49.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView48.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView47.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView46.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView45.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView44.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView43.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView42.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView41.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView40.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView39.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView38.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView37.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView36.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView35.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView34.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView33.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView32.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView31.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView30.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView29.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView28.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView27.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView26.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView25.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView24.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView23.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView22.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView21.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView20.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView19.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView18.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView17.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView16.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView15.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView14.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView13.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView12.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView11.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView10.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView9.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView8.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView7.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.TabbedView6.Style = DevExpress.XtraBars.Docking2010.Views.DockingViewStyle.Light
        Me.pnlContainerFillQuery.Location = New System.Drawing.Point(154, 585)
        Me.pnlContainerFillQuery.Name = "pnlContainerFillQuery"
        Me.pnlContainerFillQuery.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'pnlContainerFillQuery.Panel1
        '
        Me.pnlContainerFillQuery.Panel1.Controls.Add(Me.QueryBuilder1)
        '
        'pnlContainerFillQuery.Panel2
        '
        Me.pnlContainerFillQuery.Panel2.Controls.Add(Me.SplitContainerBottom)
        Me.pnlContainerFillQuery.Size = New System.Drawing.Size(1189, 182)
        Me.pnlContainerFillQuery.SplitterDistance = 91
        Me.pnlContainerFillQuery.SplitterWidth = 8
        Me.pnlContainerFillQuery.TabIndex = 11
        Me.pnlContainerFillQuery.Visible = False
        '
        'QueryBuilder1
        '
        Me.QueryBuilder1.AddObjectFormOptions.Height = 342
        Me.QueryBuilder1.AddObjectFormOptions.MinimumSize = New System.Drawing.Size(430, 430)
        Me.QueryBuilder1.AddObjectFormOptions.Width = 300
        Me.QueryBuilder1.CheckedFieldsCountInCaption = True
        '
        '
        '
        Me.QueryBuilder1.CriteriaListOptions.BackColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.CriteriaListOptions.ConditionColumnWidth = 116
        Me.QueryBuilder1.CriteriaListOptions.CriteriaListFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QueryBuilder1.CriteriaListOptions.CriteriaListHeight = 138
        Me.QueryBuilder1.CriteriaListOptions.ExpressionColumnWidth = 156
        Me.QueryBuilder1.CriteriaListOptions.InitialOrColumnsCount = 4
        Me.QueryBuilder1.CriteriaListOptions.SortOrderColumnWidth = 65
        Me.QueryBuilder1.CriteriaListOptions.SortTypeColumnWidth = 65
        Me.QueryBuilder1.DefaultDiagramObjectWidth = 250
        Me.QueryBuilder1.DiagramObjectColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.DiagramObjectFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.QueryBuilder1.DiagramPaneColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        '
        '
        Me.QueryBuilder1.FieldListOptions.CollapseExpandButtonLocation = ActiveDatabaseSoftware.ActiveQueryBuilder.CollapseExpandButtonLocation.Hide
        Me.QueryBuilder1.FieldListOptions.DefaultFieldListWidth = 250
        Me.QueryBuilder1.FieldListOptions.DescriptionColumnOptions.Color = System.Drawing.Color.LightBlue
        Me.QueryBuilder1.FieldListOptions.DescriptionColumnOptions.Visible = True
        Me.QueryBuilder1.FieldListOptions.DescriptionColumnOptions.Width = 40
        Me.QueryBuilder1.FieldListOptions.HideAsteriskItem = True
        Me.QueryBuilder1.FieldListOptions.MarkColumnOptions.PKIcon = CType(resources.GetObject("resource.PKIcon"), System.Drawing.Image)
        Me.QueryBuilder1.FieldListOptions.MarkColumnOptions.Width = 10
        Me.QueryBuilder1.FieldListOptions.NameColumnOptions.Color = System.Drawing.SystemColors.WindowText
        Me.QueryBuilder1.FieldListOptions.NameColumnOptions.PKColor = System.Drawing.SystemColors.WindowText
        Me.QueryBuilder1.FieldListOptions.NameColumnOptions.Width = 250
        Me.QueryBuilder1.FieldListOptions.SortType = ActiveDatabaseSoftware.ActiveQueryBuilder.FieldListSortType.Positional
        Me.QueryBuilder1.FieldListOptions.TypeColumnOptions.Color = System.Drawing.SystemColors.GrayText
        Me.QueryBuilder1.FieldListOptions.TypeColumnOptions.Margin = 3
        Me.QueryBuilder1.FlatBorders = True
        Me.QueryBuilder1.FocusedDiagramObjectColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QueryBuilder1.LinkOptions.CreateLinksByIdenticalFieldNames = True
        Me.QueryBuilder1.Location = New System.Drawing.Point(0, 0)
        Me.QueryBuilder1.MaxDiagramObjectHeight = 200
        Me.QueryBuilder1.MetadataProvider = Me.oledbMetadataProvider1
        '
        '
        '
        Me.QueryBuilder1.MetadataTreeOptions.BackColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.MetadataTreeOptions.DatabaseImageIndex = 6
        Me.QueryBuilder1.MetadataTreeOptions.ImageList = Me.ImageListMetadataTree
        Me.QueryBuilder1.MetadataTreeOptions.ProceduresNodeImageIndex = 4
        Me.QueryBuilder1.MetadataTreeOptions.ProceduresNodeText = Nothing
        Me.QueryBuilder1.MetadataTreeOptions.SchemaImageIndex = 5
        Me.QueryBuilder1.MetadataTreeOptions.SortingType = ActiveDatabaseSoftware.ActiveQueryBuilder.ObjectsSortingType.AsIs
        Me.QueryBuilder1.MetadataTreeOptions.SynonymsNodeText = Nothing
        Me.QueryBuilder1.MetadataTreeOptions.SystemProceduresImageIndex = 2
        Me.QueryBuilder1.MetadataTreeOptions.SystemTablesImageIndex = 0
        Me.QueryBuilder1.MetadataTreeOptions.SystemViewsImageIndex = 1
        Me.QueryBuilder1.MetadataTreeOptions.TablesNodeImageIndex = 4
        Me.QueryBuilder1.MetadataTreeOptions.TablesNodeText = Nothing
        Me.QueryBuilder1.MetadataTreeOptions.TreeWidth = 200
        Me.QueryBuilder1.MetadataTreeOptions.UserProceduresImageIndex = 2
        Me.QueryBuilder1.MetadataTreeOptions.UserTablesImageIndex = 0
        Me.QueryBuilder1.MetadataTreeOptions.UserViewsImageIndex = 1
        Me.QueryBuilder1.MetadataTreeOptions.ViewsNodeImageIndex = 4
        Me.QueryBuilder1.MetadataTreeOptions.ViewsNodeText = Nothing
        Me.QueryBuilder1.Name = "QueryBuilder1"
        '
        '
        '
        Me.QueryBuilder1.QueryStructureTreeOptions.BackColor = System.Drawing.SystemColors.Window
        Me.QueryBuilder1.QueryStructureTreeOptions.FieldImageIndex = 8
        Me.QueryBuilder1.QueryStructureTreeOptions.FieldsImageIndex = 7
        Me.QueryBuilder1.QueryStructureTreeOptions.FieldsNodeText = "Expressions"
        Me.QueryBuilder1.QueryStructureTreeOptions.FromImageIndex = 4
        Me.QueryBuilder1.QueryStructureTreeOptions.FromNodeText = "Objects"
        Me.QueryBuilder1.QueryStructureTreeOptions.FromObjImageIndex = 0
        Me.QueryBuilder1.QueryStructureTreeOptions.ImageList = Nothing
        Me.QueryBuilder1.QueryStructureTreeOptions.QueriesImageIndex = 3
        Me.QueryBuilder1.QueryStructureTreeOptions.TreeVisible = False
        Me.QueryBuilder1.QueryStructureTreeOptions.UnionsNodeText = "Unions"
        Me.QueryBuilder1.Size = New System.Drawing.Size(1189, 91)
        Me.QueryBuilder1.SleepModeText = Nothing
        Me.QueryBuilder1.SnapSize = New System.Drawing.Size(5, 5)
        Me.QueryBuilder1.SyntaxProvider = Me.MssqlSyntaxProvider1
        Me.QueryBuilder1.TabIndex = 3
        Me.QueryBuilder1.TreeFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        '
        'oledbMetadataProvider1
        '
        Me.oledbMetadataProvider1.Connection = Nothing
        '
        'ImageListMetadataTree
        '
        Me.ImageListMetadataTree.ImageStream = CType(resources.GetObject("ImageListMetadataTree.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListMetadataTree.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageListMetadataTree.Images.SetKeyName(0, "0.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(1, "1.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(2, "2.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(3, "3.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(4, "4.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(5, "5.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(6, "6.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(7, "7.bmp")
        Me.ImageListMetadataTree.Images.SetKeyName(8, "8.bmp")
        '
        'SplitContainerBottom
        '
        Me.SplitContainerBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerBottom.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerBottom.Name = "SplitContainerBottom"
        Me.SplitContainerBottom.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerBottom.Panel1
        '
        Me.SplitContainerBottom.Panel1.Controls.Add(Me.Panel6)
        Me.SplitContainerBottom.Panel1.Controls.Add(Me.Panel2)
        '
        'SplitContainerBottom.Panel2
        '
        Me.SplitContainerBottom.Panel2.Controls.Add(Me.GridEXResultsQuery)
        Me.SplitContainerBottom.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainerBottom.Panel2Collapsed = True
        Me.SplitContainerBottom.Size = New System.Drawing.Size(1189, 83)
        Me.SplitContainerBottom.SplitterDistance = 58
        Me.SplitContainerBottom.SplitterWidth = 10
        Me.SplitContainerBottom.TabIndex = 6
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.SyntaxEditorControl1)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(941, 83)
        Me.Panel6.TabIndex = 8
        '
        'SyntaxEditorControl1
        '
        Me.SyntaxEditorControl1.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Draft
        Me.SyntaxEditorControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SyntaxEditorControl1.LayoutUnit = DevExpress.XtraRichEdit.DocumentLayoutUnit.Pixel
        Me.SyntaxEditorControl1.Location = New System.Drawing.Point(0, 0)
        Me.SyntaxEditorControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.SyntaxEditorControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SyntaxEditorControl1.LookAndFeel.UseWindowsXPTheme = True
        Me.SyntaxEditorControl1.MenuManager = Me.RibbonControl
        Me.SyntaxEditorControl1.Name = "SyntaxEditorControl1"
        Me.SyntaxEditorControl1.Options.AutoCorrect.DetectUrls = False
        Me.SyntaxEditorControl1.Options.AutoCorrect.ReplaceTextAsYouType = False
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Bookmarks = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.CharacterStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.HeadersFooters = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Hyperlinks = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.InlinePictures = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Numbering.Bulleted = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Numbering.MultiLevel = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Numbering.Simple = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.ParagraphFormatting = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Paragraphs = DevExpress.XtraRichEdit.DocumentCapability.Enabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.ParagraphStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Sections = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.Tables = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentCapabilities.TableStyle = DevExpress.XtraRichEdit.DocumentCapability.Disabled
        Me.SyntaxEditorControl1.Options.DocumentSaveOptions.CurrentFormat = DevExpress.XtraRichEdit.DocumentFormat.PlainText
        Me.SyntaxEditorControl1.Options.DocumentSaveOptions.DefaultFormat = DevExpress.XtraRichEdit.DocumentFormat.PlainText
        Me.SyntaxEditorControl1.Options.HorizontalRuler.Visibility = DevExpress.XtraRichEdit.RichEditRulerVisibility.Hidden
        Me.SyntaxEditorControl1.Size = New System.Drawing.Size(941, 83)
        Me.SyntaxEditorControl1.TabIndex = 6
        Me.SyntaxEditorControl1.Views.DraftView.AllowDisplayLineNumbers = True
        Me.SyntaxEditorControl1.Views.DraftView.Padding = New DevExpress.Portable.PortablePadding(60, 4, 0, 0)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.btnQueryBuidler)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(941, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(248, 83)
        Me.Panel2.TabIndex = 7
        Me.Panel2.Visible = False
        '
        'btnQueryBuidler
        '
        Me.btnQueryBuidler.Location = New System.Drawing.Point(48, 19)
        Me.btnQueryBuidler.Name = "btnQueryBuidler"
        Me.btnQueryBuidler.Size = New System.Drawing.Size(158, 52)
        Me.btnQueryBuidler.TabIndex = 0
        Me.btnQueryBuidler.Text = "Build Query"
        Me.btnQueryBuidler.UseVisualStyleBackColor = True
        '
        'GridEXResultsQuery
        '
        Me.GridEXResultsQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEXResultsQuery.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEXResultsQuery.GroupByBoxVisible = False
        Me.GridEXResultsQuery.Location = New System.Drawing.Point(99, 0)
        Me.GridEXResultsQuery.Name = "GridEXResultsQuery"
        Me.GridEXResultsQuery.RecordNavigator = True
        Me.GridEXResultsQuery.Size = New System.Drawing.Size(51, 46)
        Me.GridEXResultsQuery.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiBtnCloseXMLQuery)
        Me.Panel1.Controls.Add(Me.uiBtnExportXMLQuery)
        Me.Panel1.Controls.Add(Me.uiBtnExportExcelQuery)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(99, 46)
        Me.Panel1.TabIndex = 8
        '
        'uiBtnCloseXMLQuery
        '
        Me.uiBtnCloseXMLQuery.Location = New System.Drawing.Point(0, 0)
        Me.uiBtnCloseXMLQuery.Name = "uiBtnCloseXMLQuery"
        Me.uiBtnCloseXMLQuery.Size = New System.Drawing.Size(99, 31)
        Me.uiBtnCloseXMLQuery.TabIndex = 8
        Me.uiBtnCloseXMLQuery.Text = "Close"
        Me.uiBtnCloseXMLQuery.UseVisualStyleBackColor = True
        '
        'uiBtnExportXMLQuery
        '
        Me.uiBtnExportXMLQuery.Location = New System.Drawing.Point(0, 37)
        Me.uiBtnExportXMLQuery.Name = "uiBtnExportXMLQuery"
        Me.uiBtnExportXMLQuery.Size = New System.Drawing.Size(99, 31)
        Me.uiBtnExportXMLQuery.TabIndex = 7
        Me.uiBtnExportXMLQuery.Text = "Export To XML"
        Me.uiBtnExportXMLQuery.UseVisualStyleBackColor = True
        '
        'uiBtnExportExcelQuery
        '
        Me.uiBtnExportExcelQuery.Location = New System.Drawing.Point(0, 74)
        Me.uiBtnExportExcelQuery.Name = "uiBtnExportExcelQuery"
        Me.uiBtnExportExcelQuery.Size = New System.Drawing.Size(99, 31)
        Me.uiBtnExportExcelQuery.TabIndex = 6
        Me.uiBtnExportExcelQuery.Text = "Export To Excel"
        Me.uiBtnExportExcelQuery.UseVisualStyleBackColor = True
        '
        'plainTextSQLBuilder1
        '
        Me.plainTextSQLBuilder1.DynamicIndents = False
        Me.plainTextSQLBuilder1.DynamicRightMargin = False
        Me.plainTextSQLBuilder1.KeywordFormat = ActiveDatabaseSoftware.ActiveQueryBuilder.KeywordFormat.UpperCase
        Me.plainTextSQLBuilder1.QueryBuilder = Me.QueryBuilder1
        '
        'panelDashboard
        '
        Me.panelDashboard.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelDashboard.BackColor = System.Drawing.SystemColors.ControlLight
        Me.panelDashboard.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelDashboard.Controls.Add(Me.GridEXDashboard)
        Me.panelDashboard.Controls.Add(Me.Panel4)
        Me.panelDashboard.Controls.Add(Me.Panel5)
        Me.panelDashboard.Controls.Add(Me.Panel3)
        Me.panelDashboard.Location = New System.Drawing.Point(21, 19)
        Me.panelDashboard.Name = "panelDashboard"
        Me.panelDashboard.Size = New System.Drawing.Size(1085, 212)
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
        Me.GridEXDashboard.Size = New System.Drawing.Size(1081, 102)
        Me.GridEXDashboard.TabIndex = 17
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Controls.Add(Me.CheckBox1)
        Me.Panel4.Controls.Add(Me.TextBox2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 175)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1081, 33)
        Me.Panel4.TabIndex = 16
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(949, 6)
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
        Me.TextBox2.Size = New System.Drawing.Size(1013, 21)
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
        Me.Panel5.Size = New System.Drawing.Size(1081, 40)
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
        Me.Panel3.Size = New System.Drawing.Size(1081, 33)
        Me.Panel3.TabIndex = 15
        '
        'uiBtnDashDesigneColumns
        '
        Me.uiBtnDashDesigneColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnDashDesigneColumns.Location = New System.Drawing.Point(949, 5)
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
        Me.TextBox1.Size = New System.Drawing.Size(1013, 21)
        Me.TextBox1.TabIndex = 0
        '
        'XtraTabControlDashboard
        '
        Me.XtraTabControlDashboard.Location = New System.Drawing.Point(102, 180)
        Me.XtraTabControlDashboard.LookAndFeel.UseWindowsXPTheme = True
        Me.XtraTabControlDashboard.Name = "XtraTabControlDashboard"
        Me.XtraTabControlDashboard.SelectedTabPage = Me.XtraTabPageDashboard
        Me.XtraTabControlDashboard.Size = New System.Drawing.Size(1142, 272)
        Me.XtraTabControlDashboard.TabIndex = 23
        Me.XtraTabControlDashboard.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPageDashboard})
        Me.XtraTabControlDashboard.Visible = False
        '
        'XtraTabPageDashboard
        '
        Me.XtraTabPageDashboard.Controls.Add(Me.panelDashboard)
        Me.XtraTabPageDashboard.Controls.Add(Me.TabControlDashboard)
        Me.XtraTabPageDashboard.Name = "XtraTabPageDashboard"
        Me.XtraTabPageDashboard.Size = New System.Drawing.Size(1140, 247)
        Me.XtraTabPageDashboard.Text = "XtraTabPageDashboard"
        '
        'TabControlDashboard
        '
        Me.TabControlDashboard.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlDashboard.IsMetric = False
        Me.TabControlDashboard.Location = New System.Drawing.Point(0, 0)
        Me.TabControlDashboard.Name = "TabControlDashboard"
        Me.TabControlDashboard.PageBorderColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.TabControlDashboard.Size = New System.Drawing.Size(1206, 404)
        Me.TabControlDashboard.TabIndex = 28
        '
        'RibbonPage2
        '
        Me.RibbonPage2.Name = "RibbonPage2"
        Me.RibbonPage2.Text = "RibbonPage2"
        '
        'pnlReminders
        '
        Me.pnlReminders.BackColor = System.Drawing.SystemColors.Control
        Me.pnlReminders.Controls.Add(Me.pnlRemindersFill)
        Me.pnlReminders.Controls.Add(Me.pnlRemindersRight)
        Me.pnlReminders.Location = New System.Drawing.Point(276, 162)
        Me.pnlReminders.Name = "pnlReminders"
        Me.pnlReminders.Padding = New System.Windows.Forms.Padding(0, 15, 0, 10)
        Me.pnlReminders.Size = New System.Drawing.Size(264, 50)
        Me.pnlReminders.TabIndex = 27
        Me.pnlReminders.Visible = False
        '
        'pnlRemindersFill
        '
        Me.pnlRemindersFill.BackColor = System.Drawing.SystemColors.Control
        Me.pnlRemindersFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRemindersFill.Location = New System.Drawing.Point(0, 15)
        Me.pnlRemindersFill.Name = "pnlRemindersFill"
        Me.pnlRemindersFill.Size = New System.Drawing.Size(0, 25)
        Me.pnlRemindersFill.TabIndex = 33
        '
        'pnlRemindersRight
        '
        Me.pnlRemindersRight.BackColor = System.Drawing.SystemColors.Control
        Me.pnlRemindersRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRemindersRight.Location = New System.Drawing.Point(-81, 15)
        Me.pnlRemindersRight.Name = "pnlRemindersRight"
        Me.pnlRemindersRight.Padding = New System.Windows.Forms.Padding(15, 0, 15, 0)
        Me.pnlRemindersRight.Size = New System.Drawing.Size(345, 25)
        Me.pnlRemindersRight.TabIndex = 32
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Controls.Add(Me.btncc)
        Me.pnlTop.Controls.Add(Me.btnTo)
        Me.pnlTop.Controls.Add(Me.btnToSendNow)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.Panel7)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(8, 8)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(873, 129)
        Me.pnlTop.TabIndex = 2
        '
        'btncc
        '
        Me.btncc.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btncc.ImageOptions.ImageIndex = 0
        Me.btncc.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btncc.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btncc.Location = New System.Drawing.Point(93, 54)
        Me.btncc.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btncc.LookAndFeel.UseWindowsXPTheme = True
        Me.btncc.Name = "btncc"
        Me.btncc.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btncc.Size = New System.Drawing.Size(80, 30)
        Me.btncc.TabIndex = 386
        Me.btncc.Text = "Cc"
        '
        'btnTo
        '
        Me.btnTo.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnTo.ImageOptions.ImageIndex = 0
        Me.btnTo.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnTo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnTo.Location = New System.Drawing.Point(93, 20)
        Me.btnTo.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnTo.LookAndFeel.UseWindowsXPTheme = True
        Me.btnTo.Name = "btnTo"
        Me.btnTo.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnTo.Size = New System.Drawing.Size(80, 30)
        Me.btnTo.TabIndex = 385
        Me.btnTo.Text = "To"
        '
        'btnToSendNow
        '
        Me.btnToSendNow.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Show
        Me.btnToSendNow.ImageOptions.ImageIndex = 0
        Me.btnToSendNow.ImageOptions.ImageList = Me.imgButtons
        Me.btnToSendNow.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.btnToSendNow.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnToSendNow.Location = New System.Drawing.Point(15, 20)
        Me.btnToSendNow.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnToSendNow.LookAndFeel.UseWindowsXPTheme = True
        Me.btnToSendNow.Name = "btnToSendNow"
        Me.btnToSendNow.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.btnToSendNow.Size = New System.Drawing.Size(70, 67)
        Me.btnToSendNow.TabIndex = 382
        Me.btnToSendNow.Text = "Send Now"
        '
        'imgButtons
        '
        Me.imgButtons.ImageStream = CType(resources.GetObject("imgButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgButtons.TransparentColor = System.Drawing.Color.Magenta
        Me.imgButtons.Images.SetKeyName(0, "tb_emailSend.png")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Label1.Location = New System.Drawing.Point(118, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 16)
        Me.Label1.TabIndex = 381
        Me.Label1.Text = "Subject:"
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel7.Location = New System.Drawing.Point(0, 127)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(873, 2)
    End Sub
End Class
