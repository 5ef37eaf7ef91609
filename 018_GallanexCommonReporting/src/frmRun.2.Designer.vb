Partial Class frmRun
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRun))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem15 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem16 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem17 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem18 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem19 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem20 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem21 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem22 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip23 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem23 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem23 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip24 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem24 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem24 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip25 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem25 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip26 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem26 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem26 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip27 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem27 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem27 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip28 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem28 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem28 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip29 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem29 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem29 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip30 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem30 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem30 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        SuperToolTip1.FixedTooltipWidth = True
        ToolTipTitleItem1.Text = "E-Mail As Text"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Export the document to Text and attach it to the e-mail."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.MaxWidth = 210
        Me.PrintPreviewBarItem30.SuperTip = SuperToolTip1
        Me.PrintPreviewBarItem31.Caption = "CSV File"
        Me.PrintPreviewBarItem31.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendCsv
        Me.PrintPreviewBarItem31.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem31.Description = "Comma-Separated Values Text"
        Me.PrintPreviewBarItem31.Enabled = False
        Me.PrintPreviewBarItem31.Id = 31
        Me.PrintPreviewBarItem31.Name = "PrintPreviewBarItem31"
        SuperToolTip2.FixedTooltipWidth = True
        ToolTipTitleItem2.Text = "E-Mail As CSV"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Export the document to CSV and attach it to the e-mail."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.MaxWidth = 210
        Me.PrintPreviewBarItem31.SuperTip = SuperToolTip2
        Me.PrintPreviewBarItem32.Caption = "MHT File"
        Me.PrintPreviewBarItem32.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendMht
        Me.PrintPreviewBarItem32.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem32.Description = "Single File Web Page"
        Me.PrintPreviewBarItem32.Enabled = False
        Me.PrintPreviewBarItem32.Id = 32
        Me.PrintPreviewBarItem32.Name = "PrintPreviewBarItem32"
        SuperToolTip3.FixedTooltipWidth = True
        ToolTipTitleItem3.Text = "E-Mail As MHT"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Export the document to MHT and attach it to the e-mail."
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.MaxWidth = 210
        Me.PrintPreviewBarItem32.SuperTip = SuperToolTip3
        Me.PrintPreviewBarItem33.Caption = "XLS File"
        Me.PrintPreviewBarItem33.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXls
        Me.PrintPreviewBarItem33.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem33.Description = "Excel 2000-2003 Workbook"
        Me.PrintPreviewBarItem33.Enabled = False
        Me.PrintPreviewBarItem33.Id = 33
        Me.PrintPreviewBarItem33.Name = "PrintPreviewBarItem33"
        SuperToolTip4.FixedTooltipWidth = True
        ToolTipTitleItem4.Text = "E-Mail As XLS"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Export the document to XLS and attach it to the e-mail."
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.MaxWidth = 210
        Me.PrintPreviewBarItem33.SuperTip = SuperToolTip4
        Me.PrintPreviewBarItem34.Caption = "XLSX File"
        Me.PrintPreviewBarItem34.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXlsx
        Me.PrintPreviewBarItem34.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem34.Description = "Excel 2007 Workbook"
        Me.PrintPreviewBarItem34.Enabled = False
        Me.PrintPreviewBarItem34.Id = 34
        Me.PrintPreviewBarItem34.Name = "PrintPreviewBarItem34"
        SuperToolTip5.FixedTooltipWidth = True
        ToolTipTitleItem5.Text = "E-Mail As XLSX"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Export the document to XLSX and attach it to the e-mail."
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.MaxWidth = 210
        Me.PrintPreviewBarItem34.SuperTip = SuperToolTip5
        Me.PrintPreviewBarItem35.Caption = "RTF File"
        Me.PrintPreviewBarItem35.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendRtf
        Me.PrintPreviewBarItem35.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem35.Description = "Rich Text Format"
        Me.PrintPreviewBarItem35.Enabled = False
        Me.PrintPreviewBarItem35.Id = 35
        Me.PrintPreviewBarItem35.Name = "PrintPreviewBarItem35"
        SuperToolTip6.FixedTooltipWidth = True
        ToolTipTitleItem6.Text = "E-Mail As RTF"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Export the document to RTF and attach it to the e-mail."
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.MaxWidth = 210
        Me.PrintPreviewBarItem35.SuperTip = SuperToolTip6
        Me.PrintPreviewBarItem36.Caption = "Image File"
        Me.PrintPreviewBarItem36.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendGraphic
        Me.PrintPreviewBarItem36.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem36.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        Me.PrintPreviewBarItem36.Enabled = False
        Me.PrintPreviewBarItem36.Id = 36
        Me.PrintPreviewBarItem36.Name = "PrintPreviewBarItem36"
        SuperToolTip7.FixedTooltipWidth = True
        ToolTipTitleItem7.Text = "E-Mail As Image"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Export the document to Image and attach it to the e-mail."
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.MaxWidth = 210
        Me.PrintPreviewBarItem36.SuperTip = SuperToolTip7
        Me.PrintPreviewBarItem37.Caption = "PDF File"
        Me.PrintPreviewBarItem37.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportPdf
        Me.PrintPreviewBarItem37.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem37.Description = "Adobe Portable Document Format"
        Me.PrintPreviewBarItem37.Enabled = False
        Me.PrintPreviewBarItem37.Id = 37
        Me.PrintPreviewBarItem37.Name = "PrintPreviewBarItem37"
        SuperToolTip8.FixedTooltipWidth = True
        ToolTipTitleItem8.Text = "Export to PDF"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Export the document to PDF and save it to the file on a disk."
        SuperToolTip8.Items.Add(ToolTipTitleItem8)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.MaxWidth = 210
        Me.PrintPreviewBarItem37.SuperTip = SuperToolTip8
        Me.PrintPreviewBarItem38.Caption = "HTML File"
        Me.PrintPreviewBarItem38.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportHtm
        Me.PrintPreviewBarItem38.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem38.Description = "Web Page"
        Me.PrintPreviewBarItem38.Enabled = False
        Me.PrintPreviewBarItem38.Id = 38
        Me.PrintPreviewBarItem38.Name = "PrintPreviewBarItem38"
        SuperToolTip9.FixedTooltipWidth = True
        ToolTipTitleItem9.Text = "Export to HTML"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Export the document to HTML and save it to the file on a disk."
        SuperToolTip9.Items.Add(ToolTipTitleItem9)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.MaxWidth = 210
        Me.PrintPreviewBarItem38.SuperTip = SuperToolTip9
        Me.PrintPreviewBarItem39.Caption = "Text File"
        Me.PrintPreviewBarItem39.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportTxt
        Me.PrintPreviewBarItem39.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem39.Description = "Plain Text"
        Me.PrintPreviewBarItem39.Enabled = False
        Me.PrintPreviewBarItem39.Id = 39
        Me.PrintPreviewBarItem39.Name = "PrintPreviewBarItem39"
        SuperToolTip10.FixedTooltipWidth = True
        ToolTipTitleItem10.Text = "Export to Text"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Export the document to Text and save it to the file on a disk."
        SuperToolTip10.Items.Add(ToolTipTitleItem10)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.MaxWidth = 210
        Me.PrintPreviewBarItem39.SuperTip = SuperToolTip10
        Me.PrintPreviewBarItem40.Caption = "CSV File"
        Me.PrintPreviewBarItem40.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportCsv
        Me.PrintPreviewBarItem40.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem40.Description = "Comma-Separated Values Text"
        Me.PrintPreviewBarItem40.Enabled = False
        Me.PrintPreviewBarItem40.Id = 40
        Me.PrintPreviewBarItem40.Name = "PrintPreviewBarItem40"
        SuperToolTip11.FixedTooltipWidth = True
        ToolTipTitleItem11.Text = "Export to CSV"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Export the document to CSV and save it to the file on a disk."
        SuperToolTip11.Items.Add(ToolTipTitleItem11)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.MaxWidth = 210
        Me.PrintPreviewBarItem40.SuperTip = SuperToolTip11
        Me.PrintPreviewBarItem41.Caption = "MHT File"
        Me.PrintPreviewBarItem41.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportMht
        Me.PrintPreviewBarItem41.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem41.Description = "Single File Web Page"
        Me.PrintPreviewBarItem41.Enabled = False
        Me.PrintPreviewBarItem41.Id = 41
        Me.PrintPreviewBarItem41.Name = "PrintPreviewBarItem41"
        SuperToolTip12.FixedTooltipWidth = True
        ToolTipTitleItem12.Text = "Export to MHT"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Export the document to MHT and save it to the file on a disk."
        SuperToolTip12.Items.Add(ToolTipTitleItem12)
        SuperToolTip12.Items.Add(ToolTipItem12)
        SuperToolTip12.MaxWidth = 210
        Me.PrintPreviewBarItem41.SuperTip = SuperToolTip12
        Me.PrintPreviewBarItem42.Caption = "XLS File"
        Me.PrintPreviewBarItem42.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXls
        Me.PrintPreviewBarItem42.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem42.Description = "Excel 2000-2003 Workbook"
        Me.PrintPreviewBarItem42.Enabled = False
        Me.PrintPreviewBarItem42.Id = 42
        Me.PrintPreviewBarItem42.Name = "PrintPreviewBarItem42"
        SuperToolTip13.FixedTooltipWidth = True
        ToolTipTitleItem13.Text = "Export to XLS"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = "Export the document to XLS and save it to the file on a disk."
        SuperToolTip13.Items.Add(ToolTipTitleItem13)
        SuperToolTip13.Items.Add(ToolTipItem13)
        SuperToolTip13.MaxWidth = 210
        Me.PrintPreviewBarItem42.SuperTip = SuperToolTip13
        Me.PrintPreviewBarItem43.Caption = "XLSX File"
        Me.PrintPreviewBarItem43.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXlsx
        Me.PrintPreviewBarItem43.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem43.Description = "Excel 2007 Workbook"
        Me.PrintPreviewBarItem43.Enabled = False
        Me.PrintPreviewBarItem43.Id = 43
        Me.PrintPreviewBarItem43.Name = "PrintPreviewBarItem43"
        SuperToolTip14.FixedTooltipWidth = True
        ToolTipTitleItem14.Text = "Export to XLSX"
        ToolTipItem14.LeftIndent = 6
        ToolTipItem14.Text = "Export the document to XLSX and save it to the file on a disk."
        SuperToolTip14.Items.Add(ToolTipTitleItem14)
        SuperToolTip14.Items.Add(ToolTipItem14)
        SuperToolTip14.MaxWidth = 210
        Me.PrintPreviewBarItem43.SuperTip = SuperToolTip14
        Me.PrintPreviewBarItem44.Caption = "RTF File"
        Me.PrintPreviewBarItem44.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportRtf
        Me.PrintPreviewBarItem44.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem44.Description = "Rich Text Format"
        Me.PrintPreviewBarItem44.Enabled = False
        Me.PrintPreviewBarItem44.Id = 44
        Me.PrintPreviewBarItem44.Name = "PrintPreviewBarItem44"
        SuperToolTip15.FixedTooltipWidth = True
        ToolTipTitleItem15.Text = "Export to RTF"
        ToolTipItem15.LeftIndent = 6
        ToolTipItem15.Text = "Export the document to RTF and save it to the file on a disk."
        SuperToolTip15.Items.Add(ToolTipTitleItem15)
        SuperToolTip15.Items.Add(ToolTipItem15)
        SuperToolTip15.MaxWidth = 210
        Me.PrintPreviewBarItem44.SuperTip = SuperToolTip15
        Me.PrintPreviewBarItem45.Caption = "Image File"
        Me.PrintPreviewBarItem45.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportGraphic
        Me.PrintPreviewBarItem45.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem45.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        Me.PrintPreviewBarItem45.Enabled = False
        Me.PrintPreviewBarItem45.Id = 45
        Me.PrintPreviewBarItem45.Name = "PrintPreviewBarItem45"
        SuperToolTip16.FixedTooltipWidth = True
        ToolTipTitleItem16.Text = "Export to Image"
        ToolTipItem16.LeftIndent = 6
        ToolTipItem16.Text = "Export the document to Image and save it to the file on a disk."
        SuperToolTip16.Items.Add(ToolTipTitleItem16)
        SuperToolTip16.Items.Add(ToolTipItem16)
        SuperToolTip16.MaxWidth = 210
        Me.PrintPreviewBarItem45.SuperTip = SuperToolTip16
        Me.PrintPreviewBarItem46.Caption = "Open"
        Me.PrintPreviewBarItem46.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Open
        Me.PrintPreviewBarItem46.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem46.Enabled = False
        Me.PrintPreviewBarItem46.Id = 46
        Me.PrintPreviewBarItem46.Name = "PrintPreviewBarItem46"
        SuperToolTip17.FixedTooltipWidth = True
        ToolTipTitleItem17.Text = "Open (Ctrl + O)"
        ToolTipItem17.LeftIndent = 6
        ToolTipItem17.Text = "Open a document."
        SuperToolTip17.Items.Add(ToolTipTitleItem17)
        SuperToolTip17.Items.Add(ToolTipItem17)
        SuperToolTip17.MaxWidth = 210
        Me.PrintPreviewBarItem46.SuperTip = SuperToolTip17
        Me.PrintPreviewBarItem47.Caption = "Save"
        Me.PrintPreviewBarItem47.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Save
        Me.PrintPreviewBarItem47.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem47.Enabled = False
        Me.PrintPreviewBarItem47.Id = 47
        Me.PrintPreviewBarItem47.Name = "PrintPreviewBarItem47"
        SuperToolTip18.FixedTooltipWidth = True
        ToolTipTitleItem18.Text = "Save (Ctrl + S)"
        ToolTipItem18.LeftIndent = 6
        ToolTipItem18.Text = "Save the document."
        SuperToolTip18.Items.Add(ToolTipTitleItem18)
        SuperToolTip18.Items.Add(ToolTipItem18)
        SuperToolTip18.MaxWidth = 210
        Me.PrintPreviewBarItem47.SuperTip = SuperToolTip18
        Me.PrintPreviewStaticItem1.Caption = "Nothing"
        Me.PrintPreviewStaticItem1.Id = 48
        Me.PrintPreviewStaticItem1.LeftIndent = 1
        Me.PrintPreviewStaticItem1.Name = "PrintPreviewStaticItem1"
        Me.PrintPreviewStaticItem1.RightIndent = 1
        Me.PrintPreviewStaticItem1.Type = "PageOfPages"
        Me.BarStaticItem1.Id = 49
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.ProgressBarEditItem1.ContextSpecifier = Me.PrintRibbonController1
        Me.ProgressBarEditItem1.Edit = Me.RepositoryItemProgressBar1
        Me.ProgressBarEditItem1.EditHeight = 12
        Me.ProgressBarEditItem1.EditWidth = 150
        Me.ProgressBarEditItem1.Id = 50
        Me.ProgressBarEditItem1.Name = "ProgressBarEditItem1"
        Me.ProgressBarEditItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        Me.PrintPreviewBarItem48.Caption = "Stop"
        Me.PrintPreviewBarItem48.Command = DevExpress.XtraPrinting.PrintingSystemCommand.StopPageBuilding
        Me.PrintPreviewBarItem48.ContextSpecifier = Me.PrintRibbonController1
        Me.PrintPreviewBarItem48.Enabled = False
        Me.PrintPreviewBarItem48.Hint = "Stop"
        Me.PrintPreviewBarItem48.Id = 51
        Me.PrintPreviewBarItem48.Name = "PrintPreviewBarItem48"
        Me.PrintPreviewBarItem48.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        Me.BarButtonItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem1.Enabled = False
        Me.BarButtonItem1.Id = 52
        Me.BarButtonItem1.Name = "BarButtonItem1"
        Me.BarButtonItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.PrintPreviewStaticItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.PrintPreviewStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.PrintPreviewStaticItem2.Caption = "100%"
        Me.PrintPreviewStaticItem2.Id = 53
        Me.PrintPreviewStaticItem2.Name = "PrintPreviewStaticItem2"
        Me.PrintPreviewStaticItem2.Type = "ZoomFactorText"
        Me.PrintPreviewStaticItem2.Width = 42
        Me.ZoomTrackBarEditItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.ZoomTrackBarEditItem1.ContextSpecifier = Me.PrintRibbonController1
        Me.ZoomTrackBarEditItem1.Edit = Me.RepositoryItemZoomTrackBar1
        Me.ZoomTrackBarEditItem1.EditValue = 90
        Me.ZoomTrackBarEditItem1.EditWidth = 140
        Me.ZoomTrackBarEditItem1.Enabled = False
        Me.ZoomTrackBarEditItem1.Id = 54
        Me.ZoomTrackBarEditItem1.Name = "ZoomTrackBarEditItem1"
        Me.ZoomTrackBarEditItem1.Range = New Integer() {10, 500}
        Me.RepositoryItemZoomTrackBar1.Alignment = DevExpress.Utils.VertAlignment.Center
        Me.RepositoryItemZoomTrackBar1.AllowFocused = False
        Me.RepositoryItemZoomTrackBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBar1.Maximum = 180
        Me.RepositoryItemZoomTrackBar1.Middle = 90
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        Me.mnu_Preview.Caption = "Print Preview"
        Me.mnu_Preview.Id = 55
        Me.mnu_Preview.ImageOptions.Image = CType(resources.GetObject("mnu_Preview.ImageOptions.Image"), System.Drawing.Image)
        Me.mnu_Preview.ImageOptions.LargeImage = CType(resources.GetObject("mnu_Preview.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.mnu_Preview.LargeWidth = 50
        Me.mnu_Preview.Name = "mnu_Preview"
        Me.PrintPreviewBarItem2.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem2.Caption = "Bookmarks"
        Me.PrintPreviewBarItem2.Command = DevExpress.XtraPrinting.PrintingSystemCommand.DocumentMap
        Me.PrintPreviewBarItem2.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem2.Enabled = False
        Me.PrintPreviewBarItem2.Id = 62
        Me.PrintPreviewBarItem2.ImageOptions.Image = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_DocumentMap
        Me.PrintPreviewBarItem2.ImageOptions.LargeImage = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_DocumentMapLarge
        Me.PrintPreviewBarItem2.LargeWidth = 50
        Me.PrintPreviewBarItem2.Name = "PrintPreviewBarItem2"
        Me.PrintPreviewBarItem2.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip19.FixedTooltipWidth = True
        ToolTipTitleItem19.Text = "Document Map"
        ToolTipItem19.LeftIndent = 6
        ToolTipItem19.Text = "Open the Document Map, which allows you to navigate through a structural view of " &
    "the document."
        SuperToolTip19.Items.Add(ToolTipTitleItem19)
        SuperToolTip19.Items.Add(ToolTipItem19)
        SuperToolTip19.MaxWidth = 210
        Me.PrintPreviewBarItem2.SuperTip = SuperToolTip19
        Me.PrintRibbonController2.PrintControl = Me.PrintControl1
        Me.PrintRibbonController2.RibbonControl = Me.RibbonControl1
        Me.PrintRibbonController2.RibbonStatusBar = Me.RibbonStatusBar1
        Me.RibbonStatusBar1.ItemLinks.Add(Me.PrintPreviewStaticItem1)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.BarStaticItem1, True)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.ProgressBarEditItem1)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.PrintPreviewBarItem48)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.PrintPreviewStaticItem2)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.ZoomTrackBarEditItem1)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.BarStaticItem2, True)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.ProgressBarEditItem2)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.PrintPreviewBarItem89)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.BarButtonItem2)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.ZoomTrackBarEditItem2)
        Me.RibbonStatusBar1.Location = New System.Drawing.Point(0, 660)
        Me.RibbonStatusBar1.Name = "RibbonStatusBar1"
        Me.RibbonStatusBar1.Ribbon = Me.RibbonControl1
        Me.RibbonStatusBar1.Size = New System.Drawing.Size(1187, 22)
        Me.RibbonStatusBar1.Visible = False
        Me.BarStaticItem2.Id = 109
        Me.BarStaticItem2.Name = "BarStaticItem2"
        Me.BarStaticItem2.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.ProgressBarEditItem2.ContextSpecifier = Me.PrintRibbonController2
        Me.ProgressBarEditItem2.Edit = Me.RepositoryItemProgressBar2
        Me.ProgressBarEditItem2.EditHeight = 12
        Me.ProgressBarEditItem2.EditWidth = 150
        Me.ProgressBarEditItem2.Id = 110
        Me.ProgressBarEditItem2.Name = "ProgressBarEditItem2"
        Me.ProgressBarEditItem2.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        Me.RepositoryItemProgressBar2.Name = "RepositoryItemProgressBar2"
        Me.PrintPreviewBarItem89.Caption = "Stop"
        Me.PrintPreviewBarItem89.Command = DevExpress.XtraPrinting.PrintingSystemCommand.StopPageBuilding
        Me.PrintPreviewBarItem89.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem89.Enabled = False
        Me.PrintPreviewBarItem89.Hint = "Stop"
        Me.PrintPreviewBarItem89.Id = 111
        Me.PrintPreviewBarItem89.Name = "PrintPreviewBarItem89"
        Me.PrintPreviewBarItem89.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        Me.BarButtonItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem2.Enabled = False
        Me.BarButtonItem2.Id = 112
        Me.BarButtonItem2.Name = "BarButtonItem2"
        Me.BarButtonItem2.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.ZoomTrackBarEditItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.ZoomTrackBarEditItem2.ContextSpecifier = Me.PrintRibbonController2
        Me.ZoomTrackBarEditItem2.Edit = Me.RepositoryItemZoomTrackBar2
        Me.ZoomTrackBarEditItem2.EditWidth = 140
        Me.ZoomTrackBarEditItem2.Enabled = False
        Me.ZoomTrackBarEditItem2.Id = 113
        Me.ZoomTrackBarEditItem2.Name = "ZoomTrackBarEditItem2"
        Me.ZoomTrackBarEditItem2.Range = New Integer() {10, 500}
        Me.RepositoryItemZoomTrackBar2.Alignment = DevExpress.Utils.VertAlignment.Center
        Me.RepositoryItemZoomTrackBar2.AllowFocused = False
        Me.RepositoryItemZoomTrackBar2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBar2.Maximum = 180
        Me.RepositoryItemZoomTrackBar2.Middle = 90
        Me.RepositoryItemZoomTrackBar2.Name = "RepositoryItemZoomTrackBar2"
        Me.PrintPreviewBarItem5.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem5.Caption = "Find"
        Me.PrintPreviewBarItem5.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Find
        Me.PrintPreviewBarItem5.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem5.Enabled = False
        Me.PrintPreviewBarItem5.Id = 64
        Me.PrintPreviewBarItem5.ImageOptions.Image = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_Find
        Me.PrintPreviewBarItem5.ImageOptions.LargeImage = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_FindLarge
        Me.PrintPreviewBarItem5.Name = "PrintPreviewBarItem5"
        Me.PrintPreviewBarItem5.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip20.FixedTooltipWidth = True
        ToolTipTitleItem20.Text = "Find"
        ToolTipItem20.LeftIndent = 6
        ToolTipItem20.Text = "Show the Find dialog to find text in the document."
        SuperToolTip20.Items.Add(ToolTipTitleItem20)
        SuperToolTip20.Items.Add(ToolTipItem20)
        SuperToolTip20.MaxWidth = 210
        Me.PrintPreviewBarItem5.SuperTip = SuperToolTip20
        Me.PrintPreviewBarItem23.Caption = "Print"
        Me.PrintPreviewBarItem23.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Print
        Me.PrintPreviewBarItem23.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem23.Enabled = False
        Me.PrintPreviewBarItem23.Id = 66
        Me.PrintPreviewBarItem23.ImageOptions.Image = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_Print
        Me.PrintPreviewBarItem23.ImageOptions.LargeImage = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_PrintLarge
        Me.PrintPreviewBarItem23.LargeWidth = 50
        Me.PrintPreviewBarItem23.Name = "PrintPreviewBarItem23"
        SuperToolTip21.FixedTooltipWidth = True
        ToolTipTitleItem21.Text = "Print (Ctrl+P)"
        ToolTipItem21.LeftIndent = 6
        ToolTipItem21.Text = "Select a printer, number of copies and other printing options before printing."
        SuperToolTip21.Items.Add(ToolTipTitleItem21)
        SuperToolTip21.Items.Add(ToolTipItem21)
        SuperToolTip21.MaxWidth = 210
        Me.PrintPreviewBarItem23.SuperTip = SuperToolTip21
        Me.PrintPreviewBarItem24.Caption = "Quick Print"
        Me.PrintPreviewBarItem24.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PrintDirect
        Me.PrintPreviewBarItem24.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem24.Enabled = False
        Me.PrintPreviewBarItem24.Id = 67
        Me.PrintPreviewBarItem24.ImageOptions.Image = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_PrintDirect
        Me.PrintPreviewBarItem24.ImageOptions.LargeImage = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_PrintDirectLarge
        Me.PrintPreviewBarItem24.LargeWidth = 50
        Me.PrintPreviewBarItem24.Name = "PrintPreviewBarItem24"
        SuperToolTip22.FixedTooltipWidth = True
        ToolTipTitleItem22.Text = "Quick Print"
        ToolTipItem22.LeftIndent = 6
        ToolTipItem22.Text = "Send the document directly to the default printer without making changes."
        SuperToolTip22.Items.Add(ToolTipTitleItem22)
        SuperToolTip22.Items.Add(ToolTipItem22)
        SuperToolTip22.MaxWidth = 210
        Me.PrintPreviewBarItem24.SuperTip = SuperToolTip22
        Me.PrintPreviewBarItem25.Caption = "Custom Margins..."
        Me.PrintPreviewBarItem25.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageSetup
        Me.PrintPreviewBarItem25.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem25.Enabled = False
        Me.PrintPreviewBarItem25.Id = 68
        Me.PrintPreviewBarItem25.Name = "PrintPreviewBarItem25"
        SuperToolTip23.FixedTooltipWidth = True
        ToolTipTitleItem23.Text = "Page Setup"
        ToolTipItem23.LeftIndent = 6
        ToolTipItem23.Text = "Show the Page Setup dialog."
        SuperToolTip23.Items.Add(ToolTipTitleItem23)
        SuperToolTip23.Items.Add(ToolTipItem23)
        SuperToolTip23.MaxWidth = 210
        Me.PrintPreviewBarItem25.SuperTip = SuperToolTip23
        Me.PrintPreviewBarItem49.Caption = "Header Footer"
        Me.PrintPreviewBarItem49.Command = DevExpress.XtraPrinting.PrintingSystemCommand.EditPageHF
        Me.PrintPreviewBarItem49.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem49.Enabled = False
        Me.PrintPreviewBarItem49.Id = 69
        Me.PrintPreviewBarItem49.ImageOptions.Image = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_EditPageHF
        Me.PrintPreviewBarItem49.ImageOptions.LargeImage = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_EditPageHFLarge
        Me.PrintPreviewBarItem49.LargeWidth = 50
        Me.PrintPreviewBarItem49.Name = "PrintPreviewBarItem49"
        SuperToolTip24.FixedTooltipWidth = True
        ToolTipTitleItem24.Text = "Header and Footer"
        ToolTipItem24.LeftIndent = 6
        ToolTipItem24.Text = "Edit the header and footer of the document."
        SuperToolTip24.Items.Add(ToolTipTitleItem24)
        SuperToolTip24.Items.Add(ToolTipItem24)
        SuperToolTip24.MaxWidth = 210
        Me.PrintPreviewBarItem49.SuperTip = SuperToolTip24
        Me.PrintPreviewBarItem50.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem50.Caption = "Scale"
        Me.PrintPreviewBarItem50.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Scale
        Me.PrintPreviewBarItem50.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem50.Enabled = False
        Me.PrintPreviewBarItem50.Id = 70
        Me.PrintPreviewBarItem50.ImageOptions.Image = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_Scale
        Me.PrintPreviewBarItem50.ImageOptions.LargeImage = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ScaleLarge
        Me.PrintPreviewBarItem50.LargeWidth = 50
        Me.PrintPreviewBarItem50.Name = "PrintPreviewBarItem50"
        SuperToolTip25.FixedTooltipWidth = True
        ToolTipTitleItem25.Text = "Scale"
        ToolTipItem25.LeftIndent = 6
        ToolTipItem25.Text = "Stretch or shrink the printed output to a percentage of its actual size."
        SuperToolTip25.Items.Add(ToolTipTitleItem25)
        SuperToolTip25.Items.Add(ToolTipItem25)
        SuperToolTip25.MaxWidth = 210
        Me.PrintPreviewBarItem50.SuperTip = SuperToolTip25
        Me.PrintPreviewBarItem51.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem51.Caption = "Pointer"
        Me.PrintPreviewBarItem51.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Pointer
        Me.PrintPreviewBarItem51.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem51.Enabled = False
        Me.PrintPreviewBarItem51.GroupIndex = 1
        Me.PrintPreviewBarItem51.Id = 71
        Me.PrintPreviewBarItem51.ImageOptions.Image = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_Pointer
        Me.PrintPreviewBarItem51.Name = "PrintPreviewBarItem51"
        Me.PrintPreviewBarItem51.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip26.FixedTooltipWidth = True
        ToolTipTitleItem26.Text = "Mouse Pointer"
        ToolTipItem26.LeftIndent = 6
        ToolTipItem26.Text = "Show the mouse pointer."
        SuperToolTip26.Items.Add(ToolTipTitleItem26)
        SuperToolTip26.Items.Add(ToolTipItem26)
        SuperToolTip26.MaxWidth = 210
        Me.PrintPreviewBarItem51.SuperTip = SuperToolTip26
        Me.PrintPreviewBarItem52.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem52.Caption = "Hand Tool"
        Me.PrintPreviewBarItem52.Command = DevExpress.XtraPrinting.PrintingSystemCommand.HandTool
        Me.PrintPreviewBarItem52.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem52.Enabled = False
        Me.PrintPreviewBarItem52.GroupIndex = 1
        Me.PrintPreviewBarItem52.Id = 72
        Me.PrintPreviewBarItem52.ImageOptions.Image = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_HandTool
        Me.PrintPreviewBarItem52.Name = "PrintPreviewBarItem52"
        Me.PrintPreviewBarItem52.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip27.FixedTooltipWidth = True
        ToolTipTitleItem27.Text = "Hand Tool"
        ToolTipItem27.LeftIndent = 6
        ToolTipItem27.Text = "Invoke the Hand tool to manually scroll through pages."
        SuperToolTip27.Items.Add(ToolTipTitleItem27)
        SuperToolTip27.Items.Add(ToolTipItem27)
        SuperToolTip27.MaxWidth = 210
        Me.PrintPreviewBarItem52.SuperTip = SuperToolTip27
        Me.PrintPreviewBarItem53.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem53.Caption = "Magnifier"
        Me.PrintPreviewBarItem53.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Magnifier
        Me.PrintPreviewBarItem53.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem53.Enabled = False
        Me.PrintPreviewBarItem53.GroupIndex = 1
        Me.PrintPreviewBarItem53.Id = 73
        Me.PrintPreviewBarItem53.ImageOptions.Image = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_Magnifier
        Me.PrintPreviewBarItem53.Name = "PrintPreviewBarItem53"
        Me.PrintPreviewBarItem53.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip28.FixedTooltipWidth = True
        ToolTipTitleItem28.Text = "Magnifier"
        ToolTipItem28.LeftIndent = 6
        ToolTipItem28.Text = "Invoke the Magnifier tool." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Clicking once on a document z" &
    "oom" &
    "s it so that a single page becomes entirely visible, while clicking another time" &
    " zooms it to 100% of the normal size."
        SuperToolTip28.Items.Add(ToolTipTitleItem28)
        SuperToolTip28.Items.Add(ToolTipItem28)
        SuperToolTip28.MaxWidth = 210
        Me.PrintPreviewBarItem53.SuperTip = SuperToolTip28
        Me.PrintPreviewBarItem54.Caption = "Zoom Out"
        Me.PrintPreviewBarItem54.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ZoomOut
        Me.PrintPreviewBarItem54.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem54.Enabled = False
        Me.PrintPreviewBarItem54.Id = 74
        Me.PrintPreviewBarItem54.ImageOptions.Image = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ZoomOut
        Me.PrintPreviewBarItem54.ImageOptions.LargeImage = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ZoomOutLarge
        Me.PrintPreviewBarItem54.Name = "PrintPreviewBarItem54"
        Me.PrintPreviewBarItem54.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip29.FixedTooltipWidth = True
        ToolTipTitleItem29.Text = "Zoom Out"
        ToolTipItem29.LeftIndent = 6
        ToolTipItem29.Text = "Zoom out to see more of the page at a reduced size."
        SuperToolTip29.Items.Add(ToolTipTitleItem29)
        SuperToolTip29.Items.Add(ToolTipItem29)
        SuperToolTip29.MaxWidth = 210
        Me.PrintPreviewBarItem54.SuperTip = SuperToolTip29
        Me.PrintPreviewBarItem55.Caption = "Zoom In"
        Me.PrintPreviewBarItem55.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ZoomIn
        Me.PrintPreviewBarItem55.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem55.Enabled = False
        Me.PrintPreviewBarItem55.Id = 75
        Me.PrintPreviewBarItem55.ImageOptions.Image = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ZoomIn
        Me.PrintPreviewBarItem55.ImageOptions.LargeImage = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ZoomInLarge
        Me.PrintPreviewBarItem55.Name = "PrintPreviewBarItem55"
        Me.PrintPreviewBarItem55.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip30.FixedTooltipWidth = True
        ToolTipTitleItem30.Text = "Zoom In"
        ToolTipItem30.LeftIndent = 6
        ToolTipItem30.Text = "Zoom in to get a close-up view of the document."
        SuperToolTip30.Items.Add(ToolTipTitleItem30)
        SuperToolTip30.Items.Add(ToolTipItem30)
        SuperToolTip30.MaxWidth = 210
        Me.PrintPreviewBarItem55.SuperTip = SuperToolTip30
        Me.PrintPreviewBarItem56.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem56.Caption = "Zoom"
        Me.PrintPreviewBarItem56.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Zoom
        Me.PrintPreviewBarItem56.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem56.Enabled = False
        Me.PrintPreviewBarItem56.Id = 76
        Me.PrintPreviewBarItem56.ImageOptions.Image = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_Zoom
        Me.PrintPreviewBarItem56.ImageOptions.LargeImage = Global.DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ZoomLarge
    End Sub
End Class
