Imports Gallanex.Common.Utilities


Partial Class frmReportDesigner

    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()

        Dim SuperToolTip25 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem33 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem33 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip26 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem34 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem34 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip27 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem35 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem35 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip28 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem36 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem36 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip29 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem37 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem37 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip30 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem38 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem38 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip31 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem39 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem39 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip32 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem40 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem40 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip33 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem41 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem41 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip34 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem42 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem42 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip35 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem43 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem43 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip36 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem44 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem44 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.PrintPreviewBarItem34.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendXlsx
        Me.PrintPreviewBarItem34.Id = 102
        Me.PrintPreviewBarItem34.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendXlsxLarge
        Me.PrintPreviewBarItem34.Name = "PrintPreviewBarItem34"
        SuperToolTip25.FixedTooltipWidth = True
        ToolTipTitleItem33.Text = "E-Mail As XLSX"
        ToolTipItem33.LeftIndent = 6
        ToolTipItem33.Text = "Export the document to XLSX and attach it to the e-mail."
        SuperToolTip25.Items.Add(ToolTipTitleItem33)
        SuperToolTip25.Items.Add(ToolTipItem33)
        SuperToolTip25.MaxWidth = 210
        Me.PrintPreviewBarItem34.SuperTip = SuperToolTip25
        Me.PrintPreviewBarItem35.Caption = "RTF File"
        Me.PrintPreviewBarItem35.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendRtf
        Me.PrintPreviewBarItem35.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem35.Description = "Rich Text Format"
        Me.PrintPreviewBarItem35.Enabled = False
        Me.PrintPreviewBarItem35.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendRtf
        Me.PrintPreviewBarItem35.Id = 103
        Me.PrintPreviewBarItem35.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendRtfLarge
        Me.PrintPreviewBarItem35.Name = "PrintPreviewBarItem35"
        SuperToolTip26.FixedTooltipWidth = True
        ToolTipTitleItem34.Text = "E-Mail As RTF"
        ToolTipItem34.LeftIndent = 6
        ToolTipItem34.Text = "Export the document to RTF and attach it to the e-mail."
        SuperToolTip26.Items.Add(ToolTipTitleItem34)
        SuperToolTip26.Items.Add(ToolTipItem34)
        SuperToolTip26.MaxWidth = 210
        Me.PrintPreviewBarItem35.SuperTip = SuperToolTip26
        Me.PrintPreviewBarItem36.Caption = "Image File"
        Me.PrintPreviewBarItem36.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendGraphic
        Me.PrintPreviewBarItem36.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem36.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        Me.PrintPreviewBarItem36.Enabled = False
        Me.PrintPreviewBarItem36.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendGraphic
        Me.PrintPreviewBarItem36.Id = 104
        Me.PrintPreviewBarItem36.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendGraphicLarge
        Me.PrintPreviewBarItem36.Name = "PrintPreviewBarItem36"
        SuperToolTip27.FixedTooltipWidth = True
        ToolTipTitleItem35.Text = "E-Mail As Image"
        ToolTipItem35.LeftIndent = 6
        ToolTipItem35.Text = "Export the document to Image and attach it to the e-mail."
        SuperToolTip27.Items.Add(ToolTipTitleItem35)
        SuperToolTip27.Items.Add(ToolTipItem35)
        SuperToolTip27.MaxWidth = 210
        Me.PrintPreviewBarItem36.SuperTip = SuperToolTip27
        Me.PrintPreviewBarItem37.Caption = "PDF File"
        Me.PrintPreviewBarItem37.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportPdf
        Me.PrintPreviewBarItem37.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem37.Description = "Adobe Portable Document Format"
        Me.PrintPreviewBarItem37.Enabled = False
        Me.PrintPreviewBarItem37.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportPdf
        Me.PrintPreviewBarItem37.Id = 105
        Me.PrintPreviewBarItem37.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportPdfLarge
        Me.PrintPreviewBarItem37.Name = "PrintPreviewBarItem37"
        SuperToolTip28.FixedTooltipWidth = True
        ToolTipTitleItem36.Text = "Export to PDF"
        ToolTipItem36.LeftIndent = 6
        ToolTipItem36.Text = "Export the document to PDF and save it to the file on a disk."
        SuperToolTip28.Items.Add(ToolTipTitleItem36)
        SuperToolTip28.Items.Add(ToolTipItem36)
        SuperToolTip28.MaxWidth = 210
        Me.PrintPreviewBarItem37.SuperTip = SuperToolTip28
        Me.PrintPreviewBarItem38.Caption = "HTML File"
        Me.PrintPreviewBarItem38.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportHtm
        Me.PrintPreviewBarItem38.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem38.Description = "Web Page"
        Me.PrintPreviewBarItem38.Enabled = False
        Me.PrintPreviewBarItem38.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportHtm
        Me.PrintPreviewBarItem38.Id = 106
        Me.PrintPreviewBarItem38.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportHtmLarge
        Me.PrintPreviewBarItem38.Name = "PrintPreviewBarItem38"
        SuperToolTip29.FixedTooltipWidth = True
        ToolTipTitleItem37.Text = "Export to HTML"
        ToolTipItem37.LeftIndent = 6
        ToolTipItem37.Text = "Export the document to HTML and save it to the file on a disk."
        SuperToolTip29.Items.Add(ToolTipTitleItem37)
        SuperToolTip29.Items.Add(ToolTipItem37)
        SuperToolTip29.MaxWidth = 210
        Me.PrintPreviewBarItem38.SuperTip = SuperToolTip29
        Me.PrintPreviewBarItem39.Caption = "Text File"
        Me.PrintPreviewBarItem39.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportTxt
        Me.PrintPreviewBarItem39.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem39.Description = "Plain Text"
        Me.PrintPreviewBarItem39.Enabled = False
        Me.PrintPreviewBarItem39.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportTxt
        Me.PrintPreviewBarItem39.Id = 107
        Me.PrintPreviewBarItem39.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportTxtLarge
        Me.PrintPreviewBarItem39.Name = "PrintPreviewBarItem39"
        SuperToolTip30.FixedTooltipWidth = True
        ToolTipTitleItem38.Text = "Export to Text"
        ToolTipItem38.LeftIndent = 6
        ToolTipItem38.Text = "Export the document to Text and save it to the file on a disk."
        SuperToolTip30.Items.Add(ToolTipTitleItem38)
        SuperToolTip30.Items.Add(ToolTipItem38)
        SuperToolTip30.MaxWidth = 210
        Me.PrintPreviewBarItem39.SuperTip = SuperToolTip30
        Me.PrintPreviewBarItem40.Caption = "CSV File"
        Me.PrintPreviewBarItem40.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportCsv
        Me.PrintPreviewBarItem40.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem40.Description = "Comma-Separated Values Text"
        Me.PrintPreviewBarItem40.Enabled = False
        Me.PrintPreviewBarItem40.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportCsv
        Me.PrintPreviewBarItem40.Id = 108
        Me.PrintPreviewBarItem40.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportCsvLarge
        Me.PrintPreviewBarItem40.Name = "PrintPreviewBarItem40"
        SuperToolTip31.FixedTooltipWidth = True
        ToolTipTitleItem39.Text = "Export to CSV"
        ToolTipItem39.LeftIndent = 6
        ToolTipItem39.Text = "Export the document to CSV and save it to the file on a disk."
        SuperToolTip31.Items.Add(ToolTipTitleItem39)
        SuperToolTip31.Items.Add(ToolTipItem39)
        SuperToolTip31.MaxWidth = 210
        Me.PrintPreviewBarItem40.SuperTip = SuperToolTip31
        Me.PrintPreviewBarItem41.Caption = "MHT File"
        Me.PrintPreviewBarItem41.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportMht
        Me.PrintPreviewBarItem41.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem41.Description = "Single File Web Page"
        Me.PrintPreviewBarItem41.Enabled = False
        Me.PrintPreviewBarItem41.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportMht
        Me.PrintPreviewBarItem41.Id = 109
        Me.PrintPreviewBarItem41.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportMhtLarge
        Me.PrintPreviewBarItem41.Name = "PrintPreviewBarItem41"
        SuperToolTip32.FixedTooltipWidth = True
        ToolTipTitleItem40.Text = "Export to MHT"
        ToolTipItem40.LeftIndent = 6
        ToolTipItem40.Text = "Export the document to MHT and save it to the file on a disk."
        SuperToolTip32.Items.Add(ToolTipTitleItem40)
        SuperToolTip32.Items.Add(ToolTipItem40)
        SuperToolTip32.MaxWidth = 210
        Me.PrintPreviewBarItem41.SuperTip = SuperToolTip32
        Me.PrintPreviewBarItem42.Caption = "XLS File"
        Me.PrintPreviewBarItem42.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXls
        Me.PrintPreviewBarItem42.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem42.Description = "Microsoft Excel 2000-2003 Workbook"
        Me.PrintPreviewBarItem42.Enabled = False
        Me.PrintPreviewBarItem42.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportXls
        Me.PrintPreviewBarItem42.Id = 110
        Me.PrintPreviewBarItem42.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportXlsLarge
        Me.PrintPreviewBarItem42.Name = "PrintPreviewBarItem42"
        SuperToolTip33.FixedTooltipWidth = True
        ToolTipTitleItem41.Text = "Export to XLS"
        ToolTipItem41.LeftIndent = 6
        ToolTipItem41.Text = "Export the document to XLS and save it to the file on a disk."
        SuperToolTip33.Items.Add(ToolTipTitleItem41)
        SuperToolTip33.Items.Add(ToolTipItem41)
        SuperToolTip33.MaxWidth = 210
        Me.PrintPreviewBarItem42.SuperTip = SuperToolTip33
        Me.PrintPreviewBarItem43.Caption = "XLSX File"
        Me.PrintPreviewBarItem43.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXlsx
        Me.PrintPreviewBarItem43.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem43.Description = "Microsoft Excel 2007 Workbook"
        Me.PrintPreviewBarItem43.Enabled = False
        Me.PrintPreviewBarItem43.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportXlsx
        Me.PrintPreviewBarItem43.Id = 111
        Me.PrintPreviewBarItem43.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportXlsxLarge
        Me.PrintPreviewBarItem43.Name = "PrintPreviewBarItem43"
        SuperToolTip34.FixedTooltipWidth = True
        ToolTipTitleItem42.Text = "Export to XLSX"
        ToolTipItem42.LeftIndent = 6
        ToolTipItem42.Text = "Export the document to XLSX and save it to the file on a disk."
        SuperToolTip34.Items.Add(ToolTipTitleItem42)
        SuperToolTip34.Items.Add(ToolTipItem42)
        SuperToolTip34.MaxWidth = 210
        Me.PrintPreviewBarItem43.SuperTip = SuperToolTip34
        Me.PrintPreviewBarItem44.Caption = "RTF File"
        Me.PrintPreviewBarItem44.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportRtf
        Me.PrintPreviewBarItem44.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem44.Description = "Rich Text Format"
        Me.PrintPreviewBarItem44.Enabled = False
        Me.PrintPreviewBarItem44.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportRtf
        Me.PrintPreviewBarItem44.Id = 112
        Me.PrintPreviewBarItem44.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportRtfLarge
        Me.PrintPreviewBarItem44.Name = "PrintPreviewBarItem44"
        SuperToolTip35.FixedTooltipWidth = True
        ToolTipTitleItem43.Text = "Export to RTF"
        ToolTipItem43.LeftIndent = 6
        ToolTipItem43.Text = "Export the document to RTF and save it to the file on a disk."
        SuperToolTip35.Items.Add(ToolTipTitleItem43)
        SuperToolTip35.Items.Add(ToolTipItem43)
        SuperToolTip35.MaxWidth = 210
        Me.PrintPreviewBarItem44.SuperTip = SuperToolTip35
        Me.PrintPreviewBarItem45.Caption = "Image File"
        Me.PrintPreviewBarItem45.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportGraphic
        Me.PrintPreviewBarItem45.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem45.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        Me.PrintPreviewBarItem45.Enabled = False
        Me.PrintPreviewBarItem45.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportGraphic
        Me.PrintPreviewBarItem45.Id = 113
        Me.PrintPreviewBarItem45.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportGraphicLarge
        Me.PrintPreviewBarItem45.Name = "PrintPreviewBarItem45"
        SuperToolTip36.FixedTooltipWidth = True
        ToolTipTitleItem44.Text = "Export to Image"
        ToolTipItem44.LeftIndent = 6
        ToolTipItem44.Text = "Export the document to Image and save it to the file on a disk."
        SuperToolTip36.Items.Add(ToolTipTitleItem44)
        SuperToolTip36.Items.Add(ToolTipItem44)
        SuperToolTip36.MaxWidth = 210
        Me.PrintPreviewBarItem45.SuperTip = SuperToolTip36
        Me.PrintPreviewStaticItem1.Caption = "Nothing"
        Me.PrintPreviewStaticItem1.Id = 116
        Me.PrintPreviewStaticItem1.LeftIndent = 1
        Me.PrintPreviewStaticItem1.Name = "PrintPreviewStaticItem1"
        Me.PrintPreviewStaticItem1.RightIndent = 1
        Me.PrintPreviewStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        Me.PrintPreviewStaticItem1.Type = "PageOfPages"
        Me.BarStaticItem1.Id = 117
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        Me.ProgressBarEditItem1.ContextSpecifier = Me.XrDesignRibbonController1
        Me.ProgressBarEditItem1.Edit = Me.RepositoryItemProgressBar1
        Me.ProgressBarEditItem1.EditHeight = 12
        Me.ProgressBarEditItem1.Id = 118
        Me.ProgressBarEditItem1.Name = "ProgressBarEditItem1"
        Me.ProgressBarEditItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.ProgressBarEditItem1.Width = 150
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        Me.PrintPreviewBarItem48.Caption = "Stop"
        Me.PrintPreviewBarItem48.Command = DevExpress.XtraPrinting.PrintingSystemCommand.StopPageBuilding
        Me.PrintPreviewBarItem48.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem48.Enabled = False
        Me.PrintPreviewBarItem48.Hint = "Stop"
        Me.PrintPreviewBarItem48.Id = 119
        Me.PrintPreviewBarItem48.Name = "PrintPreviewBarItem48"
        Me.PrintPreviewBarItem48.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.BarButtonItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem1.Enabled = False
        Me.BarButtonItem1.Id = 120
        Me.BarButtonItem1.Name = "BarButtonItem1"
        Me.BarButtonItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        Me.PrintPreviewStaticItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.PrintPreviewStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.PrintPreviewStaticItem2.Caption = "100%"
        Me.PrintPreviewStaticItem2.Id = 121
        Me.PrintPreviewStaticItem2.Name = "PrintPreviewStaticItem2"
        Me.PrintPreviewStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        Me.PrintPreviewStaticItem2.Type = "ZoomFactorText"
        Me.PrintPreviewStaticItem2.Width = 42
        Me.ZoomTrackBarEditItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.ZoomTrackBarEditItem1.ContextSpecifier = Me.XrDesignRibbonController1
        Me.ZoomTrackBarEditItem1.Edit = Me.RepositoryItemZoomTrackBar1
        Me.ZoomTrackBarEditItem1.Enabled = False
        Me.ZoomTrackBarEditItem1.Id = 122
        Me.ZoomTrackBarEditItem1.Name = "ZoomTrackBarEditItem1"
        Me.ZoomTrackBarEditItem1.Range = New Integer() {10, 500}
        Me.ZoomTrackBarEditItem1.Width = 140
        Me.RepositoryItemZoomTrackBar1.Alignment = DevExpress.Utils.VertAlignment.Center
        Me.RepositoryItemZoomTrackBar1.AllowFocused = False
        Me.RepositoryItemZoomTrackBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBar1.Maximum = 180
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        Me.RepositoryItemZoomTrackBar1.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
        Me.mnu_SaveReport.Caption = " Save Changes"
        Me.mnu_SaveReport.Id = 123
        Me.mnu_SaveReport.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SaveLarge
        Me.mnu_SaveReport.LargeWidth = 65
        Me.mnu_SaveReport.Name = "mnu_SaveReport"
        Me.mnu_Designer.Caption = "Designer"
        Me.mnu_Designer.Enabled = False
        Me.mnu_Designer.Glyph = PrintRibbonControllerResources.DesignerToolbar
        Me.mnu_Designer.Id = 124
        Me.mnu_Designer.Name = "mnu_Designer"
        Me.mnu_Scripts.Caption = "Scripts"
        Me.mnu_Scripts.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_Scripts
        Me.mnu_Scripts.Id = 125
        Me.mnu_Scripts.Name = "mnu_Scripts"
        Me.mnu_RunReport.Caption = "Run report"
        Me.mnu_RunReport.Glyph = PrintRibbonControllerResources.run_Report_Green
        Me.mnu_RunReport.Id = 128
        Me.mnu_RunReport.LargeGlyph = PrintRibbonControllerResources.run_Report_Green
        Me.mnu_RunReport.LargeWidth = 65
        Me.mnu_RunReport.Name = "mnu_RunReport"
        Me.mnu_CloseReport.Caption = "Close Report"
        Me.mnu_CloseReport.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ClosePreview
        Me.mnu_CloseReport.Id = 129
        Me.mnu_CloseReport.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ClosePreviewLarge
        Me.mnu_CloseReport.Name = "mnu_CloseReport"
        Me.BarButtonItemSpacer.Enabled = False
        Me.BarButtonItemSpacer.Id = 130
        Me.BarButtonItemSpacer.Name = "BarButtonItemSpacer"
        Me.BarButtonItemSpacer2.Enabled = False
        Me.BarButtonItemSpacer2.Id = 131
        Me.BarButtonItemSpacer2.Name = "BarButtonItemSpacer2"
        Me.mnu_CloseHTMLView.Caption = "Return to Columns"
        Me.mnu_CloseHTMLView.Glyph = PrintRibbonControllerResources.close_button_icon
        Me.mnu_CloseHTMLView.Id = 132
        Me.mnu_CloseHTMLView.LargeGlyph = PrintRibbonControllerResources.close_button_icon
        Me.mnu_CloseHTMLView.Name = "mnu_CloseHTMLView"
        Me.mnu_saveQuery.Caption = " Save Changes"
        Me.mnu_saveQuery.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Save
        Me.mnu_saveQuery.Id = 133
        Me.mnu_saveQuery.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SaveLarge
        Me.mnu_saveQuery.LargeWidth = 65
        Me.mnu_saveQuery.Name = "mnu_saveQuery"
        Me.Mnu_RunQuery.Caption = "Run Query"
        Me.Mnu_RunQuery.Glyph = PrintRibbonControllerResources.run_Report_Green_Small
        Me.Mnu_RunQuery.Id = 134
        Me.Mnu_RunQuery.LargeGlyph = PrintRibbonControllerResources.run_Report_Green
        Me.Mnu_RunQuery.Name = "Mnu_RunQuery"
        Me.mnu_PropertiesQuery.Caption = "Properties"
        Me.mnu_PropertiesQuery.Glyph = PrintRibbonControllerResources.Report_Attributes
        Me.mnu_PropertiesQuery.Id = 135
        Me.mnu_PropertiesQuery.LargeGlyph = PrintRibbonControllerResources.Report_Attributes
        Me.mnu_PropertiesQuery.Name = "mnu_PropertiesQuery"
        Me.mnu_MapQuery.Caption = "Show Map"
        Me.mnu_MapQuery.Id = 136
        Me.mnu_MapQuery.LargeGlyph = PrintRibbonControllerResources.QueryStructure_LargeGlyph
        Me.mnu_MapQuery.Name = "mnu_MapQuery"
        Me.mnu_AddTableQuery.Caption = "Add Table"
        Me.mnu_AddTableQuery.Id = 137
        Me.mnu_AddTableQuery.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ReportList
        Me.mnu_AddTableQuery.Name = "mnu_AddTableQuery"
        Me.mnu_StatsQuery.Caption = "Statistics"
        Me.mnu_StatsQuery.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_Paste
        Me.mnu_StatsQuery.Id = 138
        Me.mnu_StatsQuery.LargeGlyph = XRDesignRibbonControllerResources.RibbonUserDesigner_PasteLarge
        Me.mnu_StatsQuery.Name = "mnu_StatsQuery"
        Me.mnu_DataDictionaryQuery.Caption = "Data Dictionary"
        Me.mnu_DataDictionaryQuery.Glyph = PrintRibbonControllerResources.Report_modifySQL
        Me.mnu_DataDictionaryQuery.Id = 139
        Me.mnu_DataDictionaryQuery.LargeGlyph = PrintRibbonControllerResources.Report_modifySQL
        Me.mnu_DataDictionaryQuery.Name = "mnu_DataDictionaryQuery"
        Me.mnu_SettingsQuery.Caption = "Query Options"
        Me.mnu_SettingsQuery.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Customize
        Me.mnu_SettingsQuery.Id = 140
        Me.mnu_SettingsQuery.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_CustomizeLarge
        Me.mnu_SettingsQuery.Name = "mnu_SettingsQuery"
        Me.mnu_CloseQuery.Caption = "Reurn to Columns"
        Me.mnu_CloseQuery.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ClosePreview
        Me.mnu_CloseQuery.Id = 141
        Me.mnu_CloseQuery.LargeGlyph = PrintRibbonControllerResources.close_button_icon
        Me.mnu_CloseQuery.Name = "mnu_CloseQuery"
        Me.mnu_QueryUndo.Caption = "Undo"
        Me.mnu_QueryUndo.Glyph = PrintRibbonControllerResources.Query_Undo_LargeGlyph
        Me.mnu_QueryUndo.Id = 142
        Me.mnu_QueryUndo.LargeGlyph = PrintRibbonControllerResources.Query_Undo_LargeGlyph
        Me.mnu_QueryUndo.LargeWidth = 65
        Me.mnu_QueryUndo.Name = "mnu_QueryUndo"
        Me.BarButtonItemspacer3.Enabled = False
        Me.BarButtonItemspacer3.Id = 143
        Me.BarButtonItemspacer3.Name = "BarButtonItemspacer3"
        Me.mnu_ClosePrivew.Caption = "Reurn to Columns"
        Me.mnu_ClosePrivew.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ClosePreview
        Me.mnu_ClosePrivew.Id = 144
        Me.mnu_ClosePrivew.LargeGlyph = PrintRibbonControllerResources.close_button_icon
        Me.mnu_ClosePrivew.Name = "mnu_ClosePrivew"
        Me.mnu_saveTables.Caption = " Save Changes"
        Me.mnu_saveTables.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Save
        Me.mnu_saveTables.Id = 145
        Me.mnu_saveTables.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SaveLarge
        Me.mnu_saveTables.LargeWidth = 65
        Me.mnu_saveTables.Name = "mnu_saveTables"
        Me.mnu_TablesUndo.Caption = "Undo"
        Me.mnu_TablesUndo.Glyph = PrintRibbonControllerResources.Cancel_Circle
        Me.mnu_TablesUndo.Id = 146
        Me.mnu_TablesUndo.LargeGlyph = PrintRibbonControllerResources.Cancel_Circle
        Me.mnu_TablesUndo.LargeWidth = 65
        Me.mnu_TablesUndo.Name = "mnu_TablesUndo"
        Me.Mnu_RunTable.Caption = "Run Tables"
        Me.Mnu_RunTable.Glyph = PrintRibbonControllerResources.run_Report_Green_Small
        Me.Mnu_RunTable.Id = 147
        Me.Mnu_RunTable.LargeGlyph = PrintRibbonControllerResources.run_Report_Green
        Me.Mnu_RunTable.Name = "Mnu_RunTable"
        Me.mnu_ConvertTablesToQuery.Caption = "Convert to SQL Query"
        Me.mnu_ConvertTablesToQuery.Id = 148
        Me.mnu_ConvertTablesToQuery.LargeGlyph = PrintRibbonControllerResources.Report_Attributes
        Me.mnu_ConvertTablesToQuery.Name = "mnu_ConvertTablesToQuery"
        Me.mnu_AddTableTables.Caption = "Add Table"
        Me.mnu_AddTableTables.Id = 149
        Me.mnu_AddTableTables.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ReportList
        Me.mnu_AddTableTables.Name = "mnu_AddTableTables"
        Me.mnu_MapTables.Caption = "Show Map"
        Me.mnu_MapTables.Id = 150
        Me.mnu_MapTables.LargeGlyph = PrintRibbonControllerResources.QueryStructure_LargeGlyph
        Me.mnu_MapTables.Name = "mnu_MapTables"
        Me.mnu_StatsTable.Caption = "Statistics"
        Me.mnu_StatsTable.Id = 151
        Me.mnu_StatsTable.LargeGlyph = XRDesignRibbonControllerResources.RibbonUserDesigner_PasteLarge
        Me.mnu_StatsTable.Name = "mnu_StatsTable"
        Me.mnu_DataDictionaryTable.Caption = "Data Dictionary"
        Me.mnu_DataDictionaryTable.Id = 152
        Me.mnu_DataDictionaryTable.LargeGlyph = PrintRibbonControllerResources.Report_modifySQL
        Me.mnu_DataDictionaryTable.Name = "mnu_DataDictionaryTable"
        Me.mnu_SettingsTable.Caption = "Query Options"
        Me.mnu_SettingsTable.Id = 153
        Me.mnu_SettingsTable.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_CustomizeLarge
        Me.mnu_SettingsTable.Name = "mnu_SettingsTable"
        Me.mnu_CloseTable.Caption = "Reurn to Columns"
        Me.mnu_CloseTable.Id = 154
        Me.mnu_CloseTable.LargeGlyph = PrintRibbonControllerResources.close_button_icon
        Me.mnu_CloseTable.Name = "mnu_CloseTable"
        Me.mnu_saveDashboard.Caption = " Save Changes"
        Me.mnu_saveDashboard.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Save
        Me.mnu_saveDashboard.Id = 155
        Me.mnu_saveDashboard.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SaveLarge
        Me.mnu_saveDashboard.LargeWidth = 65
        Me.mnu_saveDashboard.Name = "mnu_saveDashboard"
        Me.mnu_UndoDashboard.Caption = "Undo"
        Me.mnu_UndoDashboard.Id = 156
        Me.mnu_UndoDashboard.LargeGlyph = PrintRibbonControllerResources.Cancel_Circle
        Me.mnu_UndoDashboard.Name = "mnu_UndoDashboard"
        Me.nu_RunDashboard.Caption = "Run"
        Me.nu_RunDashboard.Glyph = PrintRibbonControllerResources.run_Report_Green_Small
        Me.nu_RunDashboard.Id = 157
        Me.nu_RunDashboard.LargeGlyph = PrintRibbonControllerResources.run_Report_Green
        Me.nu_RunDashboard.Name = "nu_RunDashboard"
        Me.mnu_ColumnsDashboard.Caption = "Columns"
        Me.mnu_ColumnsDashboard.Id = 158
        Me.mnu_ColumnsDashboard.Name = "mnu_ColumnsDashboard"
        Me.mnu_MathDashboard.Caption = "Math Totals"
        Me.mnu_MathDashboard.Id = 159
        Me.mnu_MathDashboard.Name = "mnu_MathDashboard"
        Me.mnu_CloseDashboard.Caption = "Return to Columns"
        Me.mnu_CloseDashboard.Id = 160
        Me.mnu_CloseDashboard.LargeGlyph = PrintRibbonControllerResources.close_button_icon
        Me.mnu_CloseDashboard.Name = "mnu_CloseDashboard"
        Me.mnu_CalculatedFields.Caption = "Calculations"
        Me.mnu_CalculatedFields.Glyph = XRDesignRibbonControllerResources.RibbonUserDesigner_CalculatedField
        Me.mnu_CalculatedFields.Id = 161
        Me.mnu_CalculatedFields.Name = "mnu_CalculatedFields"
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
        Me.XrDesignRibbonPageGroup5.Kind = DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind.Layout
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
        Me.RibbonPageGroup3.ItemLinks.Add(Me.mnu_CloseReport)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.ShowCaptionButton = False
        Me.RibbonPageGroup3.Text = "Close"
        Me.RibbonPageLayout.ContextSpecifier = Me.XrDesignRibbonController1
        Me.RibbonPageLayout.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.PrintPreviewRibbonPageGroup2, Me.PrintPreviewRibbonPageGroup7, Me.PrintPreviewRibbonPageGroup3, Me.PrintPreviewRibbonPageGroup4, Me.PrintPreviewRibbonPageGroup5, Me.PrintPreviewRibbonPageGroup6, Me.RibbonPageGroup5, Me.RibbonPageGroup4})
        Me.RibbonPageLayout.Image = PrintRibbonControllerResources.RibbonPrintPreview_PrintDirect
        Me.RibbonPageLayout.Name = "RibbonPageLayout"
        Me.RibbonPageLayout.Text = "Page Layout"
        Me.PrintPreviewRibbonPageGroup2.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup2.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_PrintDirect
        Me.PrintPreviewRibbonPageGroup2.ItemLinks.Add(Me.PrintPreviewBarItem5)
        Me.PrintPreviewRibbonPageGroup2.ItemLinks.Add(Me.PrintPreviewBarItem6)
        Me.PrintPreviewRibbonPageGroup2.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Print
        Me.PrintPreviewRibbonPageGroup2.Name = "PrintPreviewRibbonPageGroup2"
        Me.PrintPreviewRibbonPageGroup2.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup2.Text = "Print"
        Me.PrintPreviewRibbonPageGroup7.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup7.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ExportFile
        Me.PrintPreviewRibbonPageGroup7.ItemLinks.Add(Me.PrintPreviewBarItem23)
        Me.PrintPreviewRibbonPageGroup7.ItemLinks.Add(Me.PrintPreviewBarItem24)
        Me.PrintPreviewRibbonPageGroup7.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Export
        Me.PrintPreviewRibbonPageGroup7.Name = "PrintPreviewRibbonPageGroup7"
        Me.PrintPreviewRibbonPageGroup7.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup7.Text = "Export"
        Me.PrintPreviewRibbonPageGroup3.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup3.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_PageMargins
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem8)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem9)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem28)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem26)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem27)
        Me.PrintPreviewRibbonPageGroup3.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.PageSetup
        Me.PrintPreviewRibbonPageGroup3.Name = "PrintPreviewRibbonPageGroup3"
    End Sub
End Class
