Imports System.ComponentModel
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrinting
Imports ActiveDatabaseSoftware.ActiveQueryBuilder
Imports System.Data.OleDb
Imports System.Resources
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraCharts
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX

Partial Public Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportDesigner))
        '
        'SyntaxEditorControl1
        '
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
        Me.SyntaxEditorControl1.Size = New System.Drawing.Size(786, 261)
        Me.SyntaxEditorControl1.TabIndex = 6
        Me.SyntaxEditorControl1.Text = "SyntaxEditorControl1"
        Me.SyntaxEditorControl1.Views.DraftView.AllowDisplayLineNumbers = True
        Me.SyntaxEditorControl1.Views.DraftView.Padding = New System.Windows.Forms.Padding(60, 4, 0, 0)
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
        Me.plainTextSQLBuilder1.DynamicIndents = False
        Me.plainTextSQLBuilder1.DynamicRightMargin = False
        Me.plainTextSQLBuilder1.KeywordFormat = ActiveDatabaseSoftware.ActiveQueryBuilder.KeywordFormat.LowerCase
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
        Me.panelDashboard.Size = New System.Drawing.Size(281, 249)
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
        Me.GridEXDashboard.Size = New System.Drawing.Size(277, 139)
        Me.GridEXDashboard.TabIndex = 17
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Controls.Add(Me.CheckBox1)
        Me.Panel4.Controls.Add(Me.TextBox2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 212)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(277, 33)
        Me.Panel4.TabIndex = 16
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(145, 6)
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
        Me.TextBox2.Size = New System.Drawing.Size(209, 21)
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
        Me.Panel5.Size = New System.Drawing.Size(277, 40)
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
        Me.Panel3.Size = New System.Drawing.Size(277, 33)
        Me.Panel3.TabIndex = 15
        '
        'uiBtnDashDesigneColumns
        '
        Me.uiBtnDashDesigneColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnDashDesigneColumns.Location = New System.Drawing.Point(145, 5)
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
        Me.TextBox1.Size = New System.Drawing.Size(209, 21)
        Me.TextBox1.TabIndex = 0
        '
        'XtraTabControlDashboard
        '
        Me.XtraTabControlDashboard.Location = New System.Drawing.Point(913, 262)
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
        Me.TabControlDashboard.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.ClientSize = New System.Drawing.Size(1291, 779)
        Me.Controls.Add(Me.XtraTabControlDashboard)
        Me.Controls.Add(Me.pnlContainerFillQuery)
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
        Me.Panel1.ResumeLayout(False)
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
