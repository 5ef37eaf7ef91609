Partial Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportDesigner))
        Dim SuperToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem38 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem37 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem39 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem38 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem40 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem39 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem41 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem40 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip23 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem42 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem41 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip24 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem43 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem42 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip25 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem44 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem43 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip26 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem45 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem44 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip27 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem46 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem45 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip28 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem47 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem46 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip29 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem48 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem47 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip30 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem49 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem48 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip31 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem50 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem49 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        SuperToolTip19.FixedTooltipWidth = True
        ToolTipTitleItem38.Text = "E-Mail As XLS"
        ToolTipItem37.LeftIndent = 6
        ToolTipItem37.Text = "Export the document to XLS and attach it to the e-mail."
        SuperToolTip19.Items.Add(ToolTipTitleItem38)
        SuperToolTip19.Items.Add(ToolTipItem37)
        SuperToolTip19.MaxWidth = 210
        PrintPreviewBarItem33.SuperTip = SuperToolTip19
        PrintPreviewBarItem34.Caption = "XLSX File"
        PrintPreviewBarItem34.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXlsx
        PrintPreviewBarItem34.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem34.Description = "Microsoft Excel 2007 Workbook"
        PrintPreviewBarItem34.Enabled = False
        PrintPreviewBarItem34.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendXlsx
        PrintPreviewBarItem34.Id = 102
        PrintPreviewBarItem34.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendXlsxLarge
        PrintPreviewBarItem34.Name = "PrintPreviewBarItem34"
        SuperToolTip20.FixedTooltipWidth = True
        ToolTipTitleItem39.Text = "E-Mail As XLSX"
        ToolTipItem38.LeftIndent = 6
        ToolTipItem38.Text = "Export the document to XLSX and attach it to the e-mail."
        SuperToolTip20.Items.Add(ToolTipTitleItem39)
        SuperToolTip20.Items.Add(ToolTipItem38)
        SuperToolTip20.MaxWidth = 210
        PrintPreviewBarItem34.SuperTip = SuperToolTip20
        PrintPreviewBarItem35.Caption = "RTF File"
        PrintPreviewBarItem35.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendRtf
        PrintPreviewBarItem35.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem35.Description = "Rich Text Format"
        PrintPreviewBarItem35.Enabled = False
        PrintPreviewBarItem35.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendRtf
        PrintPreviewBarItem35.Id = 103
        PrintPreviewBarItem35.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendRtfLarge
        PrintPreviewBarItem35.Name = "PrintPreviewBarItem35"
        SuperToolTip21.FixedTooltipWidth = True
        ToolTipTitleItem40.Text = "E-Mail As RTF"
        ToolTipItem39.LeftIndent = 6
        ToolTipItem39.Text = "Export the document to RTF and attach it to the e-mail."
        SuperToolTip21.Items.Add(ToolTipTitleItem40)
        SuperToolTip21.Items.Add(ToolTipItem39)
        SuperToolTip21.MaxWidth = 210
        PrintPreviewBarItem35.SuperTip = SuperToolTip21
        PrintPreviewBarItem36.Caption = "Image File"
        PrintPreviewBarItem36.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendGraphic
        PrintPreviewBarItem36.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem36.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        PrintPreviewBarItem36.Enabled = False
        PrintPreviewBarItem36.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendGraphic
        PrintPreviewBarItem36.Id = 104
        PrintPreviewBarItem36.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendGraphicLarge
        PrintPreviewBarItem36.Name = "PrintPreviewBarItem36"
        SuperToolTip22.FixedTooltipWidth = True
        ToolTipTitleItem41.Text = "E-Mail As Image"
        ToolTipItem40.LeftIndent = 6
        ToolTipItem40.Text = "Export the document to Image and attach it to the e-mail."
        SuperToolTip22.Items.Add(ToolTipTitleItem41)
        SuperToolTip22.Items.Add(ToolTipItem40)
        SuperToolTip22.MaxWidth = 210
        PrintPreviewBarItem36.SuperTip = SuperToolTip22
        PrintPreviewBarItem37.Caption = "PDF File"
        PrintPreviewBarItem37.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportPdf
        PrintPreviewBarItem37.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem37.Description = "Adobe Portable Document Format"
        PrintPreviewBarItem37.Enabled = False
        PrintPreviewBarItem37.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportPdf
        PrintPreviewBarItem37.Id = 105
        PrintPreviewBarItem37.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportPdfLarge
        PrintPreviewBarItem37.Name = "PrintPreviewBarItem37"
        SuperToolTip23.FixedTooltipWidth = True
        ToolTipTitleItem42.Text = "Export to PDF"
        ToolTipItem41.LeftIndent = 6
        ToolTipItem41.Text = "Export the document to PDF and save it to the file on a disk."
        SuperToolTip23.Items.Add(ToolTipTitleItem42)
        SuperToolTip23.Items.Add(ToolTipItem41)
        SuperToolTip23.MaxWidth = 210
        PrintPreviewBarItem37.SuperTip = SuperToolTip23
        PrintPreviewBarItem38.Caption = "HTML File"
        PrintPreviewBarItem38.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportHtm
        PrintPreviewBarItem38.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem38.Description = "Web Page"
        PrintPreviewBarItem38.Enabled = False
        PrintPreviewBarItem38.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportHtm
        PrintPreviewBarItem38.Id = 106
        PrintPreviewBarItem38.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportHtmLarge
        PrintPreviewBarItem38.Name = "PrintPreviewBarItem38"
        SuperToolTip24.FixedTooltipWidth = True
        ToolTipTitleItem43.Text = "Export to HTML"
        ToolTipItem42.LeftIndent = 6
        ToolTipItem42.Text = "Export the document to HTML and save it to the file on a disk."
        SuperToolTip24.Items.Add(ToolTipTitleItem43)
        SuperToolTip24.Items.Add(ToolTipItem42)
        SuperToolTip24.MaxWidth = 210
        PrintPreviewBarItem38.SuperTip = SuperToolTip24
        PrintPreviewBarItem39.Caption = "Text File"
        PrintPreviewBarItem39.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportTxt
        PrintPreviewBarItem39.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem39.Description = "Plain Text"
        PrintPreviewBarItem39.Enabled = False
        PrintPreviewBarItem39.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportTxt
        PrintPreviewBarItem39.Id = 107
        PrintPreviewBarItem39.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportTxtLarge
        PrintPreviewBarItem39.Name = "PrintPreviewBarItem39"
        SuperToolTip25.FixedTooltipWidth = True
        ToolTipTitleItem44.Text = "Export to Text"
        ToolTipItem43.LeftIndent = 6
        ToolTipItem43.Text = "Export the document to Text and save it to the file on a disk."
        SuperToolTip25.Items.Add(ToolTipTitleItem44)
        SuperToolTip25.Items.Add(ToolTipItem43)
        SuperToolTip25.MaxWidth = 210
        PrintPreviewBarItem39.SuperTip = SuperToolTip25
        PrintPreviewBarItem40.Caption = "CSV File"
        PrintPreviewBarItem40.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportCsv
        PrintPreviewBarItem40.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem40.Description = "Comma-Separated Values Text"
        PrintPreviewBarItem40.Enabled = False
        PrintPreviewBarItem40.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportCsv
        PrintPreviewBarItem40.Id = 108
        PrintPreviewBarItem40.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportCsvLarge
        PrintPreviewBarItem40.Name = "PrintPreviewBarItem40"
        SuperToolTip26.FixedTooltipWidth = True
        ToolTipTitleItem45.Text = "Export to CSV"
        ToolTipItem44.LeftIndent = 6
        ToolTipItem44.Text = "Export the document to CSV and save it to the file on a disk."
        SuperToolTip26.Items.Add(ToolTipTitleItem45)
        SuperToolTip26.Items.Add(ToolTipItem44)
        SuperToolTip26.MaxWidth = 210
        PrintPreviewBarItem40.SuperTip = SuperToolTip26
        PrintPreviewBarItem41.Caption = "MHT File"
        PrintPreviewBarItem41.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportMht
        PrintPreviewBarItem41.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem41.Description = "Single File Web Page"
        PrintPreviewBarItem41.Enabled = False
        PrintPreviewBarItem41.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportMht
        PrintPreviewBarItem41.Id = 109
        PrintPreviewBarItem41.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportMhtLarge
        PrintPreviewBarItem41.Name = "PrintPreviewBarItem41"
        SuperToolTip27.FixedTooltipWidth = True
        ToolTipTitleItem46.Text = "Export to MHT"
        ToolTipItem45.LeftIndent = 6
        ToolTipItem45.Text = "Export the document to MHT and save it to the file on a disk."
        SuperToolTip27.Items.Add(ToolTipTitleItem46)
        SuperToolTip27.Items.Add(ToolTipItem45)
        SuperToolTip27.MaxWidth = 210
        PrintPreviewBarItem41.SuperTip = SuperToolTip27
        PrintPreviewBarItem42.Caption = "XLS File"
        PrintPreviewBarItem42.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXls
        PrintPreviewBarItem42.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem42.Description = "Microsoft Excel 2000-2003 Workbook"
        PrintPreviewBarItem42.Enabled = False
        PrintPreviewBarItem42.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportXls
        PrintPreviewBarItem42.Id = 110
        PrintPreviewBarItem42.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportXlsLarge
        PrintPreviewBarItem42.Name = "PrintPreviewBarItem42"
        SuperToolTip28.FixedTooltipWidth = True
        ToolTipTitleItem47.Text = "Export to XLS"
        ToolTipItem46.LeftIndent = 6
        ToolTipItem46.Text = "Export the document to XLS and save it to the file on a disk."
        SuperToolTip28.Items.Add(ToolTipTitleItem47)
        SuperToolTip28.Items.Add(ToolTipItem46)
        SuperToolTip28.MaxWidth = 210
        PrintPreviewBarItem42.SuperTip = SuperToolTip28
        PrintPreviewBarItem43.Caption = "XLSX File"
        PrintPreviewBarItem43.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXlsx
        PrintPreviewBarItem43.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem43.Description = "Microsoft Excel 2007 Workbook"
        PrintPreviewBarItem43.Enabled = False
        PrintPreviewBarItem43.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportXlsx
        PrintPreviewBarItem43.Id = 111
        PrintPreviewBarItem43.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportXlsxLarge
        PrintPreviewBarItem43.Name = "PrintPreviewBarItem43"
        SuperToolTip29.FixedTooltipWidth = True
        ToolTipTitleItem48.Text = "Export to XLSX"
        ToolTipItem47.LeftIndent = 6
        ToolTipItem47.Text = "Export the document to XLSX and save it to the file on a disk."
        SuperToolTip29.Items.Add(ToolTipTitleItem48)
        SuperToolTip29.Items.Add(ToolTipItem47)
        SuperToolTip29.MaxWidth = 210
        PrintPreviewBarItem43.SuperTip = SuperToolTip29
        PrintPreviewBarItem44.Caption = "RTF File"
        PrintPreviewBarItem44.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportRtf
        PrintPreviewBarItem44.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem44.Description = "Rich Text Format"
        PrintPreviewBarItem44.Enabled = False
        PrintPreviewBarItem44.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportRtf
        PrintPreviewBarItem44.Id = 112
        PrintPreviewBarItem44.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportRtfLarge
        PrintPreviewBarItem44.Name = "PrintPreviewBarItem44"
        SuperToolTip30.FixedTooltipWidth = True
        ToolTipTitleItem49.Text = "Export to RTF"
        ToolTipItem48.LeftIndent = 6
        ToolTipItem48.Text = "Export the document to RTF and save it to the file on a disk."
        SuperToolTip30.Items.Add(ToolTipTitleItem49)
        SuperToolTip30.Items.Add(ToolTipItem48)
        SuperToolTip30.MaxWidth = 210
        PrintPreviewBarItem44.SuperTip = SuperToolTip30
        PrintPreviewBarItem45.Caption = "Image File"
        PrintPreviewBarItem45.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportGraphic
        PrintPreviewBarItem45.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem45.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        PrintPreviewBarItem45.Enabled = False
        PrintPreviewBarItem45.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportGraphic
        PrintPreviewBarItem45.Id = 113
        PrintPreviewBarItem45.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportGraphicLarge
        PrintPreviewBarItem45.Name = "PrintPreviewBarItem45"
        SuperToolTip31.FixedTooltipWidth = True
        ToolTipTitleItem50.Text = "Export to Image"
        ToolTipItem49.LeftIndent = 6
        ToolTipItem49.Text = "Export the document to Image and save it to the file on a disk."
        SuperToolTip31.Items.Add(ToolTipTitleItem50)
        SuperToolTip31.Items.Add(ToolTipItem49)
        SuperToolTip31.MaxWidth = 210
        PrintPreviewBarItem45.SuperTip = SuperToolTip31
        PrintPreviewStaticItem1.Caption = "Nothing"
        PrintPreviewStaticItem1.Id = 116
        PrintPreviewStaticItem1.LeftIndent = 1
        PrintPreviewStaticItem1.Name = "PrintPreviewStaticItem1"
        PrintPreviewStaticItem1.RightIndent = 1
        PrintPreviewStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        PrintPreviewStaticItem1.Type = "PageOfPages"
        BarStaticItem1.Id = 117
        BarStaticItem1.Name = "BarStaticItem1"
        BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        BarStaticItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        ProgressBarEditItem1.ContextSpecifier = XrDesignRibbonController1
        ProgressBarEditItem1.Edit = Me.RepositoryItemProgressBar1
        ProgressBarEditItem1.EditHeight = 12
        ProgressBarEditItem1.Id = 118
        ProgressBarEditItem1.Name = "ProgressBarEditItem1"
        ProgressBarEditItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        ProgressBarEditItem1.Width = 150
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        Me.RepositoryItemProgressBar1.UseParentBackground = True
        PrintPreviewBarItem48.Caption = "Stop"
        PrintPreviewBarItem48.Command = DevExpress.XtraPrinting.PrintingSystemCommand.StopPageBuilding
        PrintPreviewBarItem48.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem48.Enabled = False
        PrintPreviewBarItem48.Hint = "Stop"
        PrintPreviewBarItem48.Id = 119
        PrintPreviewBarItem48.Name = "PrintPreviewBarItem48"
        PrintPreviewBarItem48.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        BarButtonItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        BarButtonItem1.Enabled = False
        BarButtonItem1.Id = 120
        BarButtonItem1.Name = "BarButtonItem1"
        BarButtonItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        PrintPreviewStaticItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        PrintPreviewStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        PrintPreviewStaticItem2.Caption = "100%"
        PrintPreviewStaticItem2.Id = 121
        PrintPreviewStaticItem2.Name = "PrintPreviewStaticItem2"
        PrintPreviewStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        PrintPreviewStaticItem2.Type = "ZoomFactorText"
        PrintPreviewStaticItem2.Width = 42
        ZoomTrackBarEditItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        ZoomTrackBarEditItem1.ContextSpecifier = XrDesignRibbonController1
        ZoomTrackBarEditItem1.Edit = Me.RepositoryItemZoomTrackBar1
        ZoomTrackBarEditItem1.Enabled = False
        ZoomTrackBarEditItem1.Id = 122
        ZoomTrackBarEditItem1.Name = "ZoomTrackBarEditItem1"
        ZoomTrackBarEditItem1.Range = New Integer() {10, 500}
        ZoomTrackBarEditItem1.Width = 140
        Me.RepositoryItemZoomTrackBar1.Alignment = DevExpress.Utils.VertAlignment.Center
        Me.RepositoryItemZoomTrackBar1.AllowFocused = False
        Me.RepositoryItemZoomTrackBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBar1.Maximum = 180
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        Me.RepositoryItemZoomTrackBar1.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
        Me.RepositoryItemZoomTrackBar1.UseParentBackground = True
        mnu_SaveReport.Caption = " Save Changes"
        mnu_SaveReport.Id = 123
        mnu_SaveReport.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SaveLarge
        mnu_SaveReport.LargeWidth = 65
        mnu_SaveReport.Name = "mnu_SaveReport"
        mnu_Designer.Caption = "Designer"
        mnu_Designer.Enabled = False
        mnu_Designer.Glyph = PrintRibbonControllerResources.DesignerToolbar
        mnu_Designer.Id = 124
        mnu_Designer.Name = "mnu_Designer"
        mnu_Scripts.Caption = "Scripts"
        mnu_Scripts.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_Scripts
        mnu_Scripts.Id = 125
        mnu_Scripts.Name = "mnu_Scripts"
        mnu_RunReport.Caption = "Run report"
        mnu_RunReport.Glyph = PrintRibbonControllerResources.run_Report_Green
        mnu_RunReport.Id = 128
        mnu_RunReport.LargeGlyph = PrintRibbonControllerResources.run_Report_Green
        mnu_RunReport.LargeWidth = 65
        mnu_RunReport.Name = "mnu_RunReport"
        mnu_CloseReport.Caption = "Close Report"
        mnu_CloseReport.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ClosePreview
        mnu_CloseReport.Id = 129
        mnu_CloseReport.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ClosePreviewLarge
        mnu_CloseReport.Name = "mnu_CloseReport"
        BarButtonItemSpacer.Enabled = False
        BarButtonItemSpacer.Id = 130
        BarButtonItemSpacer.Name = "BarButtonItemSpacer"
        BarButtonItemSpacer2.Enabled = False
        BarButtonItemSpacer2.Id = 131
        BarButtonItemSpacer2.Name = "BarButtonItemSpacer2"
        mnu_CloseHTMLView.Caption = "Return to Columns"
        mnu_CloseHTMLView.Glyph = PrintRibbonControllerResources.close_button_icon
        mnu_CloseHTMLView.Id = 132
        mnu_CloseHTMLView.LargeGlyph = PrintRibbonControllerResources.close_button_icon
        mnu_CloseHTMLView.Name = "mnu_CloseHTMLView"
        mnu_saveQuery.Caption = " Save Changes"
        mnu_saveQuery.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Save
        mnu_saveQuery.Id = 133
        mnu_saveQuery.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SaveLarge
        mnu_saveQuery.LargeWidth = 65
        mnu_saveQuery.Name = "mnu_saveQuery"
        Mnu_RunQuery.Caption = "Run Query"
        Mnu_RunQuery.Glyph = PrintRibbonControllerResources.run_Report_Green_Small
        Mnu_RunQuery.Id = 134
        Mnu_RunQuery.LargeGlyph = PrintRibbonControllerResources.run_Report_Green
        Mnu_RunQuery.Name = "Mnu_RunQuery"
        mnu_PropertiesQuery.Caption = "Properties"
        mnu_PropertiesQuery.Glyph = PrintRibbonControllerResources.Report_Attributes
        mnu_PropertiesQuery.Id = 135
        mnu_PropertiesQuery.LargeGlyph = PrintRibbonControllerResources.Report_Attributes
        mnu_PropertiesQuery.Name = "mnu_PropertiesQuery"
        mnu_MapQuery.Caption = "Show Map"
        mnu_MapQuery.Id = 136
        mnu_MapQuery.LargeGlyph = PrintRibbonControllerResources.QueryStructure_LargeGlyph
        mnu_MapQuery.Name = "mnu_MapQuery"
        mnu_AddTableQuery.Caption = "Add Table"
        mnu_AddTableQuery.Id = 137
        mnu_AddTableQuery.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ReportList
        mnu_AddTableQuery.Name = "mnu_AddTableQuery"
        mnu_StatsQuery.Caption = "Statistics"
        mnu_StatsQuery.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_Paste
        mnu_StatsQuery.Id = 138
        mnu_StatsQuery.LargeGlyph = XRDesignRibbonControllerResources.RibbonUserDesigner_PasteLarge
        mnu_StatsQuery.Name = "mnu_StatsQuery"
        mnu_DataDictionaryQuery.Caption = "Data Dictionary"
        mnu_DataDictionaryQuery.Glyph = PrintRibbonControllerResources.Report_modifySQL
        mnu_DataDictionaryQuery.Id = 139
        mnu_DataDictionaryQuery.LargeGlyph = PrintRibbonControllerResources.Report_modifySQL
        mnu_DataDictionaryQuery.Name = "mnu_DataDictionaryQuery"
        mnu_SettingsQuery.Caption = "Query Options"
        mnu_SettingsQuery.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Customize
        mnu_SettingsQuery.Id = 140
        mnu_SettingsQuery.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_CustomizeLarge
        mnu_SettingsQuery.Name = "mnu_SettingsQuery"
        mnu_CloseQuery.Caption = "Return to Columns"
        mnu_CloseQuery.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ClosePreview
        mnu_CloseQuery.Id = 141
        mnu_CloseQuery.LargeGlyph = PrintRibbonControllerResources.close_button_icon
        mnu_CloseQuery.Name = "mnu_CloseQuery"
        mnu_QueryUndo.Caption = "Undo"
        mnu_QueryUndo.Glyph = PrintRibbonControllerResources.Query_Undo_LargeGlyph
        mnu_QueryUndo.Id = 142
        mnu_QueryUndo.LargeGlyph = PrintRibbonControllerResources.Query_Undo_LargeGlyph
        mnu_QueryUndo.LargeWidth = 65
        mnu_QueryUndo.Name = "mnu_QueryUndo"
        BarButtonItemspacer3.Enabled = False
        BarButtonItemspacer3.Id = 143
        BarButtonItemspacer3.Name = "BarButtonItemspacer3"
        mnu_ClosePrivew.Caption = "Return to Columns"
        mnu_ClosePrivew.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ClosePreview
        mnu_ClosePrivew.Id = 144
        mnu_ClosePrivew.LargeGlyph = PrintRibbonControllerResources.close_button_icon
        mnu_ClosePrivew.LargeWidth = 60
        mnu_ClosePrivew.Name = "mnu_ClosePrivew"
        mnu_saveTables.Caption = " Save Changes"
        mnu_saveTables.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Save
        mnu_saveTables.Id = 145
        mnu_saveTables.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SaveLarge
        mnu_saveTables.LargeWidth = 65
        mnu_saveTables.Name = "mnu_saveTables"
        mnu_TablesUndo.Caption = "Undo"
        mnu_TablesUndo.Glyph = PrintRibbonControllerResources.Cancel_Circle
        mnu_TablesUndo.Id = 146
        mnu_TablesUndo.LargeGlyph = PrintRibbonControllerResources.Cancel_Circle
        mnu_TablesUndo.LargeWidth = 65
        mnu_TablesUndo.Name = "mnu_TablesUndo"
        Mnu_RunTable.Caption = "Run Wizard"
        Mnu_RunTable.Enabled = False
        Mnu_RunTable.Glyph = PrintRibbonControllerResources.run_Report_Green_Small
        Mnu_RunTable.Id = 147
        Mnu_RunTable.LargeGlyph = PrintRibbonControllerResources.run_Report_Green
        Mnu_RunTable.Name = "Mnu_RunTable"
        mnu_ConvertTablesToQuery.Caption = "Convert to SQL Query"
        mnu_ConvertTablesToQuery.Id = 148
        mnu_ConvertTablesToQuery.LargeGlyph = PrintRibbonControllerResources.Report_Attributes
        mnu_ConvertTablesToQuery.Name = "mnu_ConvertTablesToQuery"
        mnu_AddTableTables.Caption = "Add Table"
        mnu_AddTableTables.Id = 149
        mnu_AddTableTables.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ReportList
        mnu_AddTableTables.Name = "mnu_AddTableTables"
        mnu_MapTables.Caption = "Show Map"
        mnu_MapTables.Id = 150
        mnu_MapTables.LargeGlyph = PrintRibbonControllerResources.QueryStructure_LargeGlyph
        mnu_MapTables.Name = "mnu_MapTables"
        mnu_StatsTable.Caption = "Statistics"
        mnu_StatsTable.Id = 151
        mnu_StatsTable.LargeGlyph = XRDesignRibbonControllerResources.RibbonUserDesigner_PasteLarge
        mnu_StatsTable.Name = "mnu_StatsTable"
        mnu_DataDictionaryTable.Caption = "Data Dictionary"
        mnu_DataDictionaryTable.Id = 152
        mnu_DataDictionaryTable.LargeGlyph = PrintRibbonControllerResources.Report_modifySQL
        mnu_DataDictionaryTable.Name = "mnu_DataDictionaryTable"
        mnu_SettingsTable.Caption = "Query Options"
        mnu_SettingsTable.Id = 153
        mnu_SettingsTable.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_CustomizeLarge
        mnu_SettingsTable.Name = "mnu_SettingsTable"
        mnu_CloseTable.Caption = "Return to Columns"
        mnu_CloseTable.Id = 154
        mnu_CloseTable.LargeGlyph = PrintRibbonControllerResources.close_button_icon
        mnu_CloseTable.Name = "mnu_CloseTable"
        mnu_saveDashboard.Caption = " Save Changes"
        mnu_saveDashboard.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Save
        mnu_saveDashboard.Id = 155
        mnu_saveDashboard.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SaveLarge
        mnu_saveDashboard.LargeWidth = 65
        mnu_saveDashboard.Name = "mnu_saveDashboard"
        mnu_UndoDashboard.Caption = "Undo"
        mnu_UndoDashboard.Id = 156
        mnu_UndoDashboard.LargeGlyph = PrintRibbonControllerResources.Cancel_Circle
        mnu_UndoDashboard.Name = "mnu_UndoDashboard"
        nu_RunDashboard.Caption = "Run"
        nu_RunDashboard.Glyph = PrintRibbonControllerResources.run_Report_Green_Small
        nu_RunDashboard.Id = 157
        nu_RunDashboard.LargeGlyph = PrintRibbonControllerResources.run_Report_Green
        nu_RunDashboard.Name = "nu_RunDashboard"
        mnu_ColumnsDashboard.Caption = "Columns"
        mnu_ColumnsDashboard.Id = 158
        mnu_ColumnsDashboard.Name = "mnu_ColumnsDashboard"
        mnu_MathDashboard.Caption = "Math Totals"
        mnu_MathDashboard.Id = 159
        mnu_MathDashboard.Name = "mnu_MathDashboard"
        mnu_CloseDashboard.Caption = "Return to Columns"
        mnu_CloseDashboard.Id = 160
        mnu_CloseDashboard.LargeGlyph = PrintRibbonControllerResources.close_button_icon
        mnu_CloseDashboard.Name = "mnu_CloseDashboard"
        mnu_CalculatedFields.Caption = "Calculations"
        mnu_CalculatedFields.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_CalculatedField
        mnu_CalculatedFields.Id = 161
        mnu_CalculatedFields.Name = "mnu_CalculatedFields"
        mnu_HelpColumns.Caption = "Help"
        mnu_HelpColumns.Id = 165
        mnu_HelpColumns.LargeGlyph = CType(resources.GetObject("mnu_HelpColumns.LargeGlyph"), System.Drawing.Image)
        mnu_HelpColumns.Name = "mnu_HelpColumns"
        mnu_HelpPageLayout.Caption = "Help"
        mnu_HelpPageLayout.Id = 166
        mnu_HelpPageLayout.LargeGlyph = CType(resources.GetObject("mnu_HelpPageLayout.LargeGlyph"), System.Drawing.Image)
        mnu_HelpPageLayout.LargeWidth = 50
        mnu_HelpPageLayout.Name = "mnu_HelpPageLayout"
        mnu_HelpTabelBuilder.Caption = "Help"
        mnu_HelpTabelBuilder.Id = 167
        mnu_HelpTabelBuilder.LargeGlyph = CType(resources.GetObject("mnu_HelpTabelBuilder.LargeGlyph"), System.Drawing.Image)
        mnu_HelpTabelBuilder.Name = "mnu_HelpTabelBuilder"
        mnu_HelpQueryBuilder.Caption = "Help"
        mnu_HelpQueryBuilder.Id = 168
        mnu_HelpQueryBuilder.LargeGlyph = CType(resources.GetObject("mnu_HelpQueryBuilder.LargeGlyph"), System.Drawing.Image)
        mnu_HelpQueryBuilder.Name = "mnu_HelpQueryBuilder"
        mnu_CloseQueryBuilder.Caption = "Close Query"
        mnu_CloseQueryBuilder.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ClosePreviewLarge
        mnu_CloseQueryBuilder.Id = 169
        mnu_CloseQueryBuilder.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ClosePreviewLarge
        mnu_CloseQueryBuilder.Name = "mnu_CloseQueryBuilder"
        mnu_CloseQueryBuilder.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        Me.RibbonPageColumn.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.XrDesignRibbonPageGroup1, Me.RibbonPageGroup1, Me.XrDesignRibbonPageGroup2, Me.XrDesignRibbonPageGroup3, Me.XrDesignRibbonPageGroup4, Me.XrDesignRibbonPageGroup5, Me.XrDesignRibbonPageGroup6, Me.RibbonPageGroup3})
        Me.RibbonPageColumn.Image = PrintRibbonControllerResources.DesignerToolbar
        Me.RibbonPageColumn.Name = "RibbonPageColumn"
        Me.RibbonPageColumn.Text = "Columns"
        Me.XrDesignRibbonPageGroup1.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_Report
        Me.XrDesignRibbonPageGroup1.ItemLinks.Add(Me.mnu_SaveReport)
        Me.XrDesignRibbonPageGroup1.ItemLinks.Add(Me.mnu_RunReport)
        Me.XrDesignRibbonPageGroup1.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.Report
        Me.XrDesignRibbonPageGroup1.Name = "XrDesignRibbonPageGroup1"
        Me.XrDesignRibbonPageGroup1.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup1.Text = "Report"
        Me.RibbonPageGroup1.ItemLinks.Add(Me.mnu_Designer)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.mnu_Scripts)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.mnu_CalculatedFields)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.ShowCaptionButton = False
        Me.RibbonPageGroup1.Text = "View"
        Me.XrDesignRibbonPageGroup2.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_Edit
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem39)
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem40)
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem41)
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem42, True)
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem43)
        Me.XrDesignRibbonPageGroup2.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.Edit
        Me.XrDesignRibbonPageGroup2.Name = "XrDesignRibbonPageGroup2"
        Me.XrDesignRibbonPageGroup2.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup2.Text = "Edit"
        Me.XrDesignRibbonPageGroup3.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_Font
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.BarEditItem1, False, "", "", True)
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.XrDesignBarButtonGroup1)
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.BarEditItem2, False, "", "", True)
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.XrDesignBarButtonGroup2)
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.XrDesignBarButtonGroup3)
        Me.XrDesignRibbonPageGroup3.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.Font
        Me.XrDesignRibbonPageGroup3.Name = "XrDesignRibbonPageGroup3"
        Me.XrDesignRibbonPageGroup3.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup3.Text = "Font"
        Me.XrDesignRibbonPageGroup4.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_AlignVerticalCenters
        Me.XrDesignRibbonPageGroup4.ItemLinks.Add(Me.XrDesignBarButtonGroup4)
        Me.XrDesignRibbonPageGroup4.ItemLinks.Add(Me.XrDesignBarButtonGroup5)
        Me.XrDesignRibbonPageGroup4.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.Alignment
        Me.XrDesignRibbonPageGroup4.Name = "XrDesignRibbonPageGroup4"
        Me.XrDesignRibbonPageGroup4.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup4.Text = "Alignment"
        Me.XrDesignRibbonPageGroup5.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_SizeToControl
        Me.XrDesignRibbonPageGroup5.ItemLinks.Add(Me.XrDesignBarButtonGroup6)
        Me.XrDesignRibbonPageGroup5.ItemLinks.Add(Me.XrDesignBarButtonGroup7)
        Me.XrDesignRibbonPageGroup5.ItemLinks.Add(Me.XrDesignBarButtonGroup8)
        Me.XrDesignRibbonPageGroup5.ItemLinks.Add(Me.XrDesignBarButtonGroup9)
        Me.XrDesignRibbonPageGroup5.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.SizeAndLayout
        Me.XrDesignRibbonPageGroup5.Name = "XrDesignRibbonPageGroup5"
        Me.XrDesignRibbonPageGroup5.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup5.Text = "Layout"
        Me.XrDesignRibbonPageGroup6.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_Zoom
        Me.XrDesignRibbonPageGroup6.ItemLinks.Add(Me.CommandBarItem46)
        Me.XrDesignRibbonPageGroup6.ItemLinks.Add(Me.CommandBarItem44)
        Me.XrDesignRibbonPageGroup6.ItemLinks.Add(Me.CommandBarItem45)
        Me.XrDesignRibbonPageGroup6.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.Zoom
        Me.XrDesignRibbonPageGroup6.Name = "XrDesignRibbonPageGroup6"
        Me.XrDesignRibbonPageGroup6.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup6.Text = "Zoom"
        Me.RibbonPageGroup3.ItemLinks.Add(Me.mnu_HelpColumns)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.mnu_CloseReport)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.ShowCaptionButton = False
        Me.RibbonPageGroup3.Text = "Close"
        Me.RibbonPageLayout.ContextSpecifier = XrDesignRibbonController1
        Me.RibbonPageLayout.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.PrintPreviewRibbonPageGroup2, Me.PrintPreviewRibbonPageGroup7, Me.PrintPreviewRibbonPageGroup3, Me.PrintPreviewRibbonPageGroup4, Me.PrintPreviewRibbonPageGroup5, Me.PrintPreviewRibbonPageGroup6, Me.RibbonPageGroup5, Me.RibbonPageGroup4})
        Me.RibbonPageLayout.Image = PrintRibbonControllerResources.RibbonPrintPreview_PrintDirect
        Me.RibbonPageLayout.Name = "RibbonPageLayout"
        Me.RibbonPageLayout.Text = "Page Layout"
    End Sub

End Class
