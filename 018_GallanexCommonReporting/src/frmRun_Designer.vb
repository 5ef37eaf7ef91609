Imports DevExpress.XtraPrinting
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Classes
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.Parameters
Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.XtraEditors.Repository
Imports Gallanex.Common.Utilities
Imports Act.Shared.Collections
Imports DevExpress.XtraEditors.Controls
Imports Gallanex.Common.Data
Imports Gallanex.Common.Data.Connectors
Imports Gallanex.Common.Data.Reference
Imports Gallanex.Common.Utilities.Extensions
Imports Gallanex.Common.Data.Parameters

Partial Class frmRun

    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()


        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRun))
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        '
        'mnu_Parameters
        '
        Me.mnu_Parameters.Id = 120
        Me.mnu_Parameters.ImageOptions.Image = PrintRibbonControllerResources.RibbonPrintPreview_Parameters1
        Me.mnu_Parameters.ImageOptions.LargeImage = PrintRibbonControllerResources.RibbonPrintPreview_Parameters1
        Me.mnu_Parameters.LargeWidth = 50
        Me.mnu_Parameters.Name = "mnu_Parameters"
        '
        'mnu_Preview2
        '
        Me.mnu_Preview2.Caption = "Print Preview"
        Me.mnu_Preview2.Enabled = False
        Me.mnu_Preview2.Id = 121
        Me.mnu_Preview2.ImageOptions.LargeImage = PrintRibbonControllerResources.RibbonPrintPreview_PrintPreviewLarge
        Me.mnu_Preview2.LargeWidth = 50
        Me.mnu_Preview2.Name = "mnu_Preview2"
        '
        'mnu_ShowQuery
        '
        Me.mnu_ShowQuery.Caption = "View Query"
        Me.mnu_ShowQuery.Id = 122
        Me.mnu_ShowQuery.ImageOptions.Image = CType(resources.GetObject("mnu_ShowQuery.ImageOptions.Image"), System.Drawing.Image)
        Me.mnu_ShowQuery.ImageOptions.LargeImage = CType(resources.GetObject("mnu_ShowQuery.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.mnu_ShowQuery.LargeWidth = 70
        Me.mnu_ShowQuery.Name = "mnu_ShowQuery"
        '
        'mnu_Help
        '
        Me.mnu_Help.Caption = "Help"
        Me.mnu_Help.Id = 125
        Me.mnu_Help.ImageOptions.Image = CType(resources.GetObject("mnu_Help.ImageOptions.Image"), System.Drawing.Image)
        Me.mnu_Help.ImageOptions.LargeImage = CType(resources.GetObject("mnu_Help.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.mnu_Help.Name = "mnu_Help"
        '
        'mnu_helpPreview
        '
        Me.mnu_helpPreview.Caption = "Help"
        Me.mnu_helpPreview.Id = 126
        Me.mnu_helpPreview.ImageOptions.LargeImage = CType(resources.GetObject("mnu_helpPreview.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.mnu_helpPreview.LargeWidth = 50
        Me.mnu_helpPreview.Name = "mnu_helpPreview"
        '
        'ribbonGallerySkins
        '
        Me.ribbonGallerySkins.Caption = "Skins"
        Me.ribbonGallerySkins.Id = 128
        Me.ribbonGallerySkins.Name = "ribbonGallerySkins"
        Me.ribbonGallerySkins.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RibbonPageRun
        '
        Me.RibbonPageRun.ContextSpecifier = Me.PrintRibbonController1
        Me.RibbonPageRun.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.PrintPreviewRibbonPageGroup2, Me.RibbonPageGroup1, Me.RibbonPageGroup4, Me.PrintPreviewRibbonPageGroup7})
        Me.RibbonPageRun.ImageOptions.Image = PrintRibbonControllerResources.RibbonPrintPreview_Parameters1
        Me.RibbonPageRun.Name = "RibbonPageRun"
        Me.RibbonPageRun.Text = "Report Paramerters"
        '
        'PrintPreviewRibbonPageGroup2
        '
        Me.PrintPreviewRibbonPageGroup2.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PrintPreviewRibbonPageGroup2.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewRibbonPageGroup2.ItemLinks.Add(Me.mnu_Print)
        Me.PrintPreviewRibbonPageGroup2.ItemLinks.Add(Me.mnu_QuickPrint)
        Me.PrintPreviewRibbonPageGroup2.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Print
        Me.PrintPreviewRibbonPageGroup2.Name = "PrintPreviewRibbonPageGroup2"
        Me.PrintPreviewRibbonPageGroup2.Text = "Print"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup1.ItemLinks.Add(Me.mnu_Parameters)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.mnu_Preview)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Toggle View"
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup4.ItemLinks.Add(Me.mnu_ShowQuery)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.Text = "SQL Query"
        '
        'PrintPreviewRibbonPageGroup7
        '
        Me.PrintPreviewRibbonPageGroup7.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PrintPreviewRibbonPageGroup7.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewRibbonPageGroup7.ItemLinks.Add(Me.mnu_Help, True)
        Me.PrintPreviewRibbonPageGroup7.ItemLinks.Add(Me.mnu_Close)
        Me.PrintPreviewRibbonPageGroup7.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Export
        Me.PrintPreviewRibbonPageGroup7.Name = "PrintPreviewRibbonPageGroup7"
        Me.PrintPreviewRibbonPageGroup7.Text = "Close"
        '
        'RibbonPagePreview
        '
        Me.RibbonPagePreview.ContextSpecifier = Me.PrintRibbonController2
        Me.RibbonPagePreview.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.PrintPreviewRibbonPageGroup3, Me.RibbonPageGroup3, Me.PrintPreviewRibbonPageGroup9, Me.PrintPreviewRibbonPageGroup4, Me.PrintPreviewRibbonPageGroup5, Me.PrintPreviewRibbonPageGroup6, Me.PrintPreviewRibbonPageGroup8, Me.RibbonPageGroup2})
        Me.RibbonPagePreview.ImageOptions.Image = PrintRibbonControllerResources.RibbonPrintPreview_PrintPreviewLarge
        Me.RibbonPagePreview.Name = "RibbonPagePreview"
        Me.RibbonPagePreview.Text = "Print Preview"
        '
        'PrintPreviewRibbonPageGroup3
        '
        Me.PrintPreviewRibbonPageGroup3.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PrintPreviewRibbonPageGroup3.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewRibbonPageGroup3.ImageOptions.Image = PrintRibbonControllerResources.RibbonPrintPreview_PrintDirect
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem23)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem24)
        Me.PrintPreviewRibbonPageGroup3.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Print
        Me.PrintPreviewRibbonPageGroup3.Name = "PrintPreviewRibbonPageGroup3"
        Me.PrintPreviewRibbonPageGroup3.Text = "Print"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup3.ItemLinks.Add(Me.mnu_Paramteres2)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.mnu_Preview2)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "View"
        '
        'PrintPreviewRibbonPageGroup9
        '
        Me.PrintPreviewRibbonPageGroup9.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PrintPreviewRibbonPageGroup9.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewRibbonPageGroup9.ImageOptions.Image = PrintRibbonControllerResources.RibbonPrintPreview_ExportFile
        Me.PrintPreviewRibbonPageGroup9.ItemLinks.Add(Me.PrintPreviewBarItem64)
        Me.PrintPreviewRibbonPageGroup9.ItemLinks.Add(Me.PrintPreviewBarItem65)
        Me.PrintPreviewRibbonPageGroup9.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Export
        Me.PrintPreviewRibbonPageGroup9.Name = "PrintPreviewRibbonPageGroup9"
        Me.PrintPreviewRibbonPageGroup9.Text = "Export"
        '
        'PrintPreviewRibbonPageGroup4
        '
        Me.PrintPreviewRibbonPageGroup4.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewRibbonPageGroup4.ImageOptions.Image = PrintRibbonControllerResources.RibbonPrintPreview_PageMargins
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem49)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem50)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem69)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem67)
        Me.PrintPreviewRibbonPageGroup4.ItemLinks.Add(Me.PrintPreviewBarItem68)
        Me.PrintPreviewRibbonPageGroup4.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.PageSetup
        Me.PrintPreviewRibbonPageGroup4.Name = "PrintPreviewRibbonPageGroup4"
        SuperToolTip2.FixedTooltipWidth = True
        ToolTipTitleItem7.Text = "Page Setup"
        ToolTipItem7.Appearance.Image = PrintRibbonControllerResources.RibbonPrintPreview_PageSetupDialog
        ToolTipItem7.Appearance.Options.UseImage = True
        ToolTipItem7.ImageOptions.Image = PrintRibbonControllerResources.RibbonPrintPreview_PageSetupDialog
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Show the Page Setup dialog."
        SuperToolTip2.Items.Add(ToolTipTitleItem7)
        SuperToolTip2.Items.Add(ToolTipItem7)
        SuperToolTip2.MaxWidth = 318
        Me.PrintPreviewRibbonPageGroup4.SuperTip = SuperToolTip2
        Me.PrintPreviewRibbonPageGroup4.Text = "Page Setup"
        '
        'PrintPreviewRibbonPageGroup5
        '
        Me.PrintPreviewRibbonPageGroup5.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PrintPreviewRibbonPageGroup5.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewRibbonPageGroup5.ImageOptions.Image = PrintRibbonControllerResources.RibbonPrintPreview_Find
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem5)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem2)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem57, True)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem58)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.mnu_home)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem60)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.PrintPreviewBarItem59)
        Me.PrintPreviewRibbonPageGroup5.ItemLinks.Add(Me.BarButtonItem3)
        Me.PrintPreviewRibbonPageGroup5.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Navigation
        Me.PrintPreviewRibbonPageGroup5.Name = "PrintPreviewRibbonPageGroup5"
        Me.PrintPreviewRibbonPageGroup5.Text = "Navigation"
        '
        'PrintPreviewRibbonPageGroup6
        '
        Me.PrintPreviewRibbonPageGroup6.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PrintPreviewRibbonPageGroup6.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewRibbonPageGroup6.ImageOptions.Image = PrintRibbonControllerResources.RibbonPrintPreview_Zoom
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem51)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem52)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem53)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem61)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem54)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem56)
        Me.PrintPreviewRibbonPageGroup6.ItemLinks.Add(Me.PrintPreviewBarItem55)
        Me.PrintPreviewRibbonPageGroup6.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Zoom
        Me.PrintPreviewRibbonPageGroup6.Name = "PrintPreviewRibbonPageGroup6"
        Me.PrintPreviewRibbonPageGroup6.Text = "Zoom"
        '
        'PrintPreviewRibbonPageGroup8
        '
        Me.PrintPreviewRibbonPageGroup8.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.PrintPreviewRibbonPageGroup8.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewRibbonPageGroup8.ImageOptions.Image = PrintRibbonControllerResources.RibbonPrintPreview_Watermark
        Me.PrintPreviewRibbonPageGroup8.ItemLinks.Add(Me.PrintPreviewBarItem62)
        Me.PrintPreviewRibbonPageGroup8.ItemLinks.Add(Me.PrintPreviewBarItem63)
        Me.PrintPreviewRibbonPageGroup8.ItemLinks.Add(Me.ribbonGallerySkins)
        Me.PrintPreviewRibbonPageGroup8.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Background
        Me.PrintPreviewRibbonPageGroup8.Name = "PrintPreviewRibbonPageGroup8"
        Me.PrintPreviewRibbonPageGroup8.Text = "Page Background"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup2.ItemLinks.Add(Me.mnu_helpPreview)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.mnu_ClosePreview)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Close"
        '
        'uiPanelFilterContainer
        '
        Me.uiPanelFilterContainer.BackColor = System.Drawing.SystemColors.Info
        Me.uiPanelFilterContainer.Controls.Add(Me.Panel1)
        Me.uiPanelFilterContainer.Location = New System.Drawing.Point(148, 123)
        Me.uiPanelFilterContainer.Name = "uiPanelFilterContainer"
        Me.uiPanelFilterContainer.Size = New System.Drawing.Size(975, 154)
        Me.uiPanelFilterContainer.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.cboReportCriteria)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.ForeColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(975, 37)
        Me.Panel1.TabIndex = 0
        '
        'cboReportCriteria
        '
        Me.cboReportCriteria.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboReportCriteria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReportCriteria.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboReportCriteria.FormattingEnabled = True
        Me.cboReportCriteria.Items.AddRange(New Object() {" Always remember report criteria ", " Never remember report criteria ", " Ask to save report criteria"})
        Me.cboReportCriteria.Location = New System.Drawing.Point(739, 9)
        Me.cboReportCriteria.Name = "cboReportCriteria"
        Me.cboReportCriteria.Size = New System.Drawing.Size(227, 21)
        Me.cboReportCriteria.TabIndex = 26
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.lblTableName)
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(108, 36)
        Me.Panel5.TabIndex = 24
        '
        'lblTableName
        '
        Me.lblTableName.AutoSize = True
        Me.lblTableName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTableName.ForeColor = System.Drawing.Color.Black
        Me.lblTableName.Location = New System.Drawing.Point(7, 11)
        Me.lblTableName.Name = "lblTableName"
        Me.lblTableName.Size = New System.Drawing.Size(84, 16)
        Me.lblTableName.TabIndex = 24
        Me.lblTableName.Text = "Table Name"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel6.Location = New System.Drawing.Point(107, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1, 36)
        Me.Panel6.TabIndex = 23
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Gray
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 36)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(975, 1)
        Me.Panel2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 10.0!)
        Me.Label1.Location = New System.Drawing.Point(113, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(444, 20)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Enter 'Report Criteria' below then click 'Report Preview'"
        '
        'chkHideDetails
        '
        Me.chkHideDetails.AutoSize = True
        Me.chkHideDetails.Location = New System.Drawing.Point(138, 73)
        Me.chkHideDetails.Name = "chkHideDetails"
        Me.chkHideDetails.Size = New System.Drawing.Size(320, 17)
        Me.chkHideDetails.TabIndex = 1
        Me.chkHideDetails.Text = "Hide the details which leaves only the reports summary page "
        Me.chkHideDetails.UseVisualStyleBackColor = True
        '
        'uiPanelScriptParameters
        '
        Me.uiPanelScriptParameters.BackColor = System.Drawing.SystemColors.Info
        Me.uiPanelScriptParameters.Controls.Add(Me.Panel3)
        Me.uiPanelScriptParameters.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.uiPanelScriptParameters.Location = New System.Drawing.Point(0, 609)
        Me.uiPanelScriptParameters.Name = "uiPanelScriptParameters"
        Me.uiPanelScriptParameters.Size = New System.Drawing.Size(1187, 51)
        Me.uiPanelScriptParameters.TabIndex = 5
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Info
        Me.Panel3.Controls.Add(Me.txtScriptParameters)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(502, 51)
        Me.Panel3.TabIndex = 3
        '
        'txtScriptParameters
        '
        Me.txtScriptParameters.Location = New System.Drawing.Point(114, 14)
        Me.txtScriptParameters.Name = "txtScriptParameters"
        Me.txtScriptParameters.Size = New System.Drawing.Size(259, 21)
        Me.txtScriptParameters.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Script Parameters:"
        '
        'pnlCurrentWhereClause
        '
        Me.pnlCurrentWhereClause.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.pnlCurrentWhereClause.Controls.Add(Me.Label3)
        Me.pnlCurrentWhereClause.Controls.Add(Me.lblCurrentWhereClause)
        Me.pnlCurrentWhereClause.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCurrentWhereClause.Location = New System.Drawing.Point(0, 431)
        Me.pnlCurrentWhereClause.Name = "pnlCurrentWhereClause"
        Me.pnlCurrentWhereClause.Size = New System.Drawing.Size(1187, 63)
        Me.pnlCurrentWhereClause.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(1237, 26)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "This where condition was removed for this 'Run Report' session. It will be used if the report is set to 'Auto-Run'"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCurrentWhereClause
        '
        Me.lblCurrentWhereClause.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentWhereClause.Location = New System.Drawing.Point(3, 6)
        Me.lblCurrentWhereClause.Name = "lblCurrentWhereClause"
        Me.lblCurrentWhereClause.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblCurrentWhereClause.Size = New System.Drawing.Size(1237, 26)
        Me.lblCurrentWhereClause.TabIndex = 1
        Me.lblCurrentWhereClause.Text = "lblCurrentWhereClause"
        Me.lblCurrentWhereClause.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.uiPanelFilterContainer)
        Me.Panel4.Controls.Add(Me.uiPanelHeaderContainer)
        Me.Panel4.Controls.Add(Me.pnlCurrentWhereClause)
        Me.Panel4.Controls.Add(Me.PrintControl1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 115)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1187, 494)
        Me.Panel4.TabIndex = 8
        '
        'uiPanelHeaderContainer
        '
        Me.uiPanelHeaderContainer.BackColor = System.Drawing.Color.White
        Me.uiPanelHeaderContainer.Controls.Add(Me.chkUseCriteriaInFooter)
        Me.uiPanelHeaderContainer.Controls.Add(Me.lblReportFooterMissing)
        Me.uiPanelHeaderContainer.Controls.Add(Me.lblReportNameMissing)
        Me.uiPanelHeaderContainer.Controls.Add(Me.Label6)
        Me.uiPanelHeaderContainer.Controls.Add(Me.txtReportFooter)
        Me.uiPanelHeaderContainer.Controls.Add(Me.Label5)
        Me.uiPanelHeaderContainer.Controls.Add(Me.Panel7)
        Me.uiPanelHeaderContainer.Controls.Add(Me.chkHideDetails)
        Me.uiPanelHeaderContainer.Controls.Add(Me.txtReportName)
        Me.uiPanelHeaderContainer.Controls.Add(Me.Label4)
        Me.uiPanelHeaderContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.uiPanelHeaderContainer.Location = New System.Drawing.Point(0, 0)
        Me.uiPanelHeaderContainer.Name = "uiPanelHeaderContainer"
        Me.uiPanelHeaderContainer.Size = New System.Drawing.Size(1187, 100)
        Me.uiPanelHeaderContainer.TabIndex = 3
        Me.uiPanelHeaderContainer.Visible = False
        '
        'chkUseCriteriaInFooter
        '
        Me.chkUseCriteriaInFooter.AutoSize = True
        Me.chkUseCriteriaInFooter.Location = New System.Drawing.Point(539, 73)
        Me.chkUseCriteriaInFooter.Name = "chkUseCriteriaInFooter"
        Me.chkUseCriteriaInFooter.Size = New System.Drawing.Size(227, 17)
        Me.chkUseCriteriaInFooter.TabIndex = 8
        Me.chkUseCriteriaInFooter.Text = "Use the filter criteria  in the report footer."
        Me.chkUseCriteriaInFooter.UseVisualStyleBackColor = True
        '
        'lblReportFooterMissing
        '
        Me.lblReportFooterMissing.AutoSize = True
        Me.lblReportFooterMissing.Location = New System.Drawing.Point(776, 47)
        Me.lblReportFooterMissing.Name = "lblReportFooterMissing"
        Me.lblReportFooterMissing.Size = New System.Drawing.Size(441, 13)
        Me.lblReportFooterMissing.TabIndex = 7
        Me.lblReportFooterMissing.Text = "'Report Footer' control is not on this report. Please add one to your report in d" &
    "esign mode."
        '
        'lblReportNameMissing
        '
        Me.lblReportNameMissing.AutoSize = True
        Me.lblReportNameMissing.Location = New System.Drawing.Point(776, 17)
        Me.lblReportNameMissing.Name = "lblReportNameMissing"
        Me.lblReportNameMissing.Size = New System.Drawing.Size(436, 13)
        Me.lblReportNameMissing.TabIndex = 6
        Me.lblReportNameMissing.Text = "'Report Name' control is not on this report. Please add one to your report in des" &
    "ign mode."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(47, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Details Band :"
        '
        'txtReportFooter
        '
        Me.txtReportFooter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtReportFooter.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportFooter.Location = New System.Drawing.Point(138, 43)
        Me.txtReportFooter.Name = "txtReportFooter"
        Me.txtReportFooter.Size = New System.Drawing.Size(622, 22)
        Me.txtReportFooter.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(38, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Report Footer :"
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel7.Location = New System.Drawing.Point(0, 99)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1187, 1)
        Me.Panel7.TabIndex = 2
        '
        'txtReportName
        '
        Me.txtReportName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtReportName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReportName.Location = New System.Drawing.Point(138, 13)
        Me.txtReportName.Name = "txtReportName"
        Me.txtReportName.Size = New System.Drawing.Size(622, 23)
        Me.txtReportName.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(35, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Report Header :"
        '
        'StyleControlWhite
        '
        Me.StyleControlWhite.LookAndFeel.SkinName = "Office 2019 White"
        Me.StyleControlWhite.LookAndFeel.UseDefaultLookAndFeel = False
        Me.StyleControlWhite.PropertiesBar.AllowLinkLighting = False
        '
        'frmRun
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1187, 682)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.uiPanelScriptParameters)
        Me.Controls.Add(Me.RibbonStatusBar1)
        Me.Controls.Add(Me.RibbonControl1)
        Me.IconOptions.Icon = CType(resources.GetObject("frmRun.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmRun"
        Me.Ribbon = Me.RibbonControl1
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.StatusBar = Me.RibbonStatusBar1
        Me.Text = "Run Report"
        CType(Me.PrintRibbonController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StyleControlGrey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrintRibbonController2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelFilterContainer.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.uiPanelScriptParameters.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlCurrentWhereClause.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.uiPanelHeaderContainer.ResumeLayout(False)
        Me.uiPanelHeaderContainer.PerformLayout()
        CType(Me.StyleControlWhite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
