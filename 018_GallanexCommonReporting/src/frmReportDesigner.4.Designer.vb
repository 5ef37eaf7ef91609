Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.Utils.Gesture
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraVerticalGrid
Imports ActiveQueryBuilder.View.WinForms
Imports DevExpress.Drawing
Imports DevExpress.XtraReports.UserDesigner
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.Extensions
Imports ContentAlignment = System.Drawing.ContentAlignment
Imports DevExpress.XtraReports

Partial Class frmReportDesigner
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportDesigner))
        Dim superToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem15 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem16 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem17 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem18 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem19 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem20 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem21 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem22 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip23 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem23 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem23 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip24 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem24 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem24 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip25 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem25 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        ' 
        ' superToolTip1
        ' 
        superToolTip1.FixedTooltipWidth = True
        toolTipTitleItem1.Text = "View Many Pages"
        toolTipItem1.LeftIndent = 6
        toolTipItem1.Text = "Choose the page layout to arrange the document pages in preview."
        superToolTip1.Items.Add(toolTipTitleItem1)
        superToolTip1.Items.Add(toolTipItem1)
        superToolTip1.MaxWidth = 210
        PrintPreviewBarItem20.SuperTip = superToolTip1
        ' 
        ' PrintPreviewBarItem21
        ' 
        PrintPreviewBarItem21.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        PrintPreviewBarItem21.Caption = "Page Color"
        PrintPreviewBarItem21.Command = DevExpress.XtraPrinting.PrintingSystemCommand.FillBackground
        PrintPreviewBarItem21.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem21.Enabled = False
        PrintPreviewBarItem21.Id = 89
        PrintPreviewBarItem21.Name = "PrintPreviewBarItem21"
        PrintPreviewBarItem21.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        ' 
        ' superToolTip2
        ' 
        superToolTip2.FixedTooltipWidth = True
        toolTipTitleItem2.Text = "Background Color"
        toolTipItem2.LeftIndent = 6
        toolTipItem2.Text = "Choose a color for the background of the document pages."
        superToolTip2.Items.Add(toolTipTitleItem2)
        superToolTip2.Items.Add(toolTipItem2)
        superToolTip2.MaxWidth = 210
        PrintPreviewBarItem21.SuperTip = superToolTip2
        ' 
        ' PrintPreviewBarItem22
        ' 
        PrintPreviewBarItem22.Caption = "Watermark"
        PrintPreviewBarItem22.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Watermark
        PrintPreviewBarItem22.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem22.Enabled = False
        PrintPreviewBarItem22.Id = 90
        PrintPreviewBarItem22.Name = "PrintPreviewBarItem22"
        PrintPreviewBarItem22.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        ' 
        ' superToolTip3
        ' 
        superToolTip3.FixedTooltipWidth = True
        toolTipTitleItem3.Text = "Watermark"
        toolTipItem3.LeftIndent = 6
        toolTipItem3.Text = "Insert ghosted text or image behind the content of a page." & ControlChars.CrLf & ControlChars.CrLf & "This is often u" & "sed to indicate that a document is to be treated specially."
        superToolTip3.Items.Add(toolTipTitleItem3)
        superToolTip3.Items.Add(toolTipItem3)
        superToolTip3.MaxWidth = 210
        PrintPreviewBarItem22.SuperTip = superToolTip3
        ' 
        ' PrintPreviewBarItem23
        ' 
        PrintPreviewBarItem23.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        PrintPreviewBarItem23.Caption = "Export To"
        PrintPreviewBarItem23.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportFile
        PrintPreviewBarItem23.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem23.Enabled = False
        PrintPreviewBarItem23.Id = 91
        PrintPreviewBarItem23.LargeWidth = 50
        PrintPreviewBarItem23.Name = "PrintPreviewBarItem23"
        ' 
        ' superToolTip4
        ' 
        superToolTip4.FixedTooltipWidth = True
        toolTipTitleItem4.Text = "Export To..."
        toolTipItem4.LeftIndent = 6
        toolTipItem4.Text = "Export the current document in one of the available formats, and save it to the" & " file on a disk."
        superToolTip4.Items.Add(toolTipTitleItem4)
        superToolTip4.Items.Add(toolTipItem4)
        superToolTip4.MaxWidth = 210
        PrintPreviewBarItem23.SuperTip = superToolTip4
        ' 
        ' PrintPreviewBarItem24
        ' 
        PrintPreviewBarItem24.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        PrintPreviewBarItem24.Caption = "E-Mail As"
        PrintPreviewBarItem24.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendFile
        PrintPreviewBarItem24.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem24.Enabled = False
        PrintPreviewBarItem24.Id = 92
        PrintPreviewBarItem24.LargeWidth = 50
        PrintPreviewBarItem24.Name = "PrintPreviewBarItem24"
        ' 
        ' superToolTip5
        ' 
        superToolTip5.FixedTooltipWidth = True
        toolTipTitleItem5.Text = "E-Mail As..."
        toolTipItem5.LeftIndent = 6
        toolTipItem5.Text = "Export the current document in one of the available formats, and attach it to th" & "e e-mail."
        superToolTip5.Items.Add(toolTipTitleItem5)
        superToolTip5.Items.Add(toolTipItem5)
        superToolTip5.MaxWidth = 210
        PrintPreviewBarItem24.SuperTip = superToolTip5
        ' 
        ' PrintPreviewBarItem26
        ' 
        PrintPreviewBarItem26.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        PrintPreviewBarItem26.Caption = "Orient"
        PrintPreviewBarItem26.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageOrientation
        PrintPreviewBarItem26.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem26.Enabled = False
        PrintPreviewBarItem26.Id = 94
        PrintPreviewBarItem26.ImageOptions.Image = CType(resources.GetObject("PrintPreviewBarItem26.ImageOptions.Image"), System.Drawing.Image)
        PrintPreviewBarItem26.ImageOptions.LargeImage = CType(resources.GetObject("PrintPreviewBarItem26.ImageOptions.LargeImage"), System.Drawing.Image)
        PrintPreviewBarItem26.LargeWidth = 50
        PrintPreviewBarItem26.Name = "PrintPreviewBarItem26"
        ' 
        ' superToolTip6
        ' 
        superToolTip6.FixedTooltipWidth = True
        toolTipTitleItem6.Text = "Page Orientation"
        toolTipItem6.LeftIndent = 6
        toolTipItem6.Text = "Switch the pages between portrait and landscape layouts."
        superToolTip6.Items.Add(toolTipTitleItem6)
        superToolTip6.Items.Add(toolTipItem6)
        superToolTip6.MaxWidth = 210
        PrintPreviewBarItem26.SuperTip = superToolTip6
        ' 
        ' PrintPreviewBarItem27
        ' 
        PrintPreviewBarItem27.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        PrintPreviewBarItem27.Caption = "Size"
        PrintPreviewBarItem27.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PaperSize
        PrintPreviewBarItem27.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem27.Enabled = False
        PrintPreviewBarItem27.Id = 95
        PrintPreviewBarItem27.ImageOptions.Image = CType(resources.GetObject("PrintPreviewBarItem27.ImageOptions.Image"), System.Drawing.Image)
        PrintPreviewBarItem27.ImageOptions.LargeImage = CType(resources.GetObject("PrintPreviewBarItem27.ImageOptions.LargeImage"), System.Drawing.Image)
        PrintPreviewBarItem27.LargeWidth = 50
        PrintPreviewBarItem27.Name = "PrintPreviewBarItem27"
        ' 
        ' superToolTip7
        ' 
        superToolTip7.FixedTooltipWidth = True
        toolTipTitleItem7.Text = "Page Size"
        toolTipItem7.LeftIndent = 6
        toolTipItem7.Text = "Choose the paper size of the document."
        superToolTip7.Items.Add(toolTipTitleItem7)
        superToolTip7.Items.Add(toolTipItem7)
        superToolTip7.MaxWidth = 210
        PrintPreviewBarItem27.SuperTip = superToolTip7
        ' 
        ' PrintPreviewBarItem28
        ' 
        PrintPreviewBarItem28.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        PrintPreviewBarItem28.Caption = "Margins"
        PrintPreviewBarItem28.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageMargins
        PrintPreviewBarItem28.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem28.Enabled = False
        PrintPreviewBarItem28.Id = 96
        PrintPreviewBarItem28.ImageOptions.Image = CType(resources.GetObject("PrintPreviewBarItem28.ImageOptions.Image"), System.Drawing.Image)
        PrintPreviewBarItem28.ImageOptions.LargeImage = CType(resources.GetObject("PrintPreviewBarItem28.ImageOptions.LargeImage"), System.Drawing.Image)
        PrintPreviewBarItem28.LargeWidth = 50
        PrintPreviewBarItem28.Name = "PrintPreviewBarItem28"
        ' 
        ' superToolTip8
        ' 
        superToolTip8.FixedTooltipWidth = True
        toolTipTitleItem8.Text = "Page Margins"
        toolTipItem8.LeftIndent = 6
        toolTipItem8.Text = "Select the margin sizes for the entire document." & ControlChars.CrLf & ControlChars.CrLf & "To apply spe" & "cific margin sizes to the document, click Custom Margins."
        superToolTip8.Items.Add(toolTipTitleItem8)
        superToolTip8.Items.Add(toolTipItem8)
        superToolTip8.MaxWidth = 210
        PrintPreviewBarItem28.SuperTip = superToolTip8
        ' 
        ' PrintPreviewBarItem29
        ' 
        PrintPreviewBarItem29.Caption = "PDF File"
        PrintPreviewBarItem29.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendPdf
        PrintPreviewBarItem29.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem29.Description = "Adobe Portable Document Format"
        PrintPreviewBarItem29.Enabled = False
        PrintPreviewBarItem29.Id = 97
        PrintPreviewBarItem29.Name = "PrintPreviewBarItem29"
        ' 
        ' superToolTip9
        ' 
        superToolTip9.FixedTooltipWidth = True
        toolTipTitleItem9.Text = "E-Mail As PDF"
        toolTipItem9.LeftIndent = 6
        toolTipItem9.Text = "Export the document to PDF and attach it to the e-mail."
        superToolTip9.Items.Add(toolTipTitleItem9)
        superToolTip9.Items.Add(toolTipItem9)
        superToolTip9.MaxWidth = 210
        PrintPreviewBarItem29.SuperTip = superToolTip9
        ' 
        ' PrintPreviewBarItem30
        ' 
        PrintPreviewBarItem30.Caption = "Text File"
        PrintPreviewBarItem30.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendTxt
        PrintPreviewBarItem30.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem30.Description = "Plain Text"
        PrintPreviewBarItem30.Enabled = False
        PrintPreviewBarItem30.Id = 98
        PrintPreviewBarItem30.Name = "PrintPreviewBarItem30"
        ' 
        ' superToolTip10
        ' 
        superToolTip10.FixedTooltipWidth = True
        toolTipTitleItem10.Text = "E-Mail As Text"
        toolTipItem10.LeftIndent = 6
        toolTipItem10.Text = "Export the document to Text and attach it to the e-mail."
        superToolTip10.Items.Add(toolTipTitleItem10)
        superToolTip10.Items.Add(toolTipItem10)
        superToolTip10.MaxWidth = 210
        PrintPreviewBarItem30.SuperTip = superToolTip10
        ' 
        ' PrintPreviewBarItem31
        ' 
        PrintPreviewBarItem31.Caption = "CSV File"
        PrintPreviewBarItem31.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendCsv
        PrintPreviewBarItem31.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem31.Description = "Comma-Separated Values Text"
        PrintPreviewBarItem31.Enabled = False
        PrintPreviewBarItem31.Id = 99
        PrintPreviewBarItem31.Name = "PrintPreviewBarItem31"
        ' 
        ' superToolTip11
        ' 
        superToolTip11.FixedTooltipWidth = True
        toolTipTitleItem11.Text = "E-Mail As CSV"
        toolTipItem11.LeftIndent = 6
        toolTipItem11.Text = "Export the document to CSV and attach it to the e-mail."
        superToolTip11.Items.Add(toolTipTitleItem11)
        superToolTip11.Items.Add(toolTipItem11)
        superToolTip11.MaxWidth = 210
        PrintPreviewBarItem31.SuperTip = superToolTip11
        ' 
        ' PrintPreviewBarItem32
        ' 
        PrintPreviewBarItem32.Caption = "MHT File"
        PrintPreviewBarItem32.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendMht
        PrintPreviewBarItem32.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem32.Description = "Single File Web Page"
        PrintPreviewBarItem32.Enabled = False
        PrintPreviewBarItem32.Id = 100
        PrintPreviewBarItem32.Name = "PrintPreviewBarItem32"
        ' 
        ' superToolTip12
        ' 
        superToolTip12.FixedTooltipWidth = True
        toolTipTitleItem12.Text = "E-Mail As MHT"
        toolTipItem12.LeftIndent = 6
        toolTipItem12.Text = "Export the document to MHT and attach it to the e-mail."
        superToolTip12.Items.Add(toolTipTitleItem12)
        superToolTip12.Items.Add(toolTipItem12)
        superToolTip12.MaxWidth = 210
        PrintPreviewBarItem32.SuperTip = superToolTip12
        ' 
        ' PrintPreviewBarItem33
        ' 
        PrintPreviewBarItem33.Caption = "XLS File"
        PrintPreviewBarItem33.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXls
        PrintPreviewBarItem33.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem33.Description = "Microsoft Excel 2000-2003 Workbook"
        PrintPreviewBarItem33.Enabled = False
        PrintPreviewBarItem33.Id = 101
        PrintPreviewBarItem33.Name = "PrintPreviewBarItem33"
        ' 
        ' superToolTip13
        ' 
        superToolTip13.FixedTooltipWidth = True
        toolTipTitleItem13.Text = "E-Mail As XLS"
        toolTipItem13.LeftIndent = 6
        toolTipItem13.Text = "Export the document to XLS and attach it to the e-mail."
        superToolTip13.Items.Add(toolTipTitleItem13)
        superToolTip13.Items.Add(toolTipItem13)
        superToolTip13.MaxWidth = 210
        PrintPreviewBarItem33.SuperTip = superToolTip13
        ' 
        ' PrintPreviewBarItem34
        ' 
        PrintPreviewBarItem34.Caption = "XLSX File"
        PrintPreviewBarItem34.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXlsx
        PrintPreviewBarItem34.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem34.Description = "Microsoft Excel 2007 Workbook"
        PrintPreviewBarItem34.Enabled = False
        PrintPreviewBarItem34.Id = 102
        PrintPreviewBarItem34.Name = "PrintPreviewBarItem34"
        ' 
        ' superToolTip14
        ' 
        superToolTip14.FixedTooltipWidth = True
        toolTipTitleItem14.Text = "E-Mail As XLSX"
        toolTipItem14.LeftIndent = 6
        toolTipItem14.Text = "Export the document to XLSX and attach it to the e-mail."
        superToolTip14.Items.Add(toolTipTitleItem14)
        superToolTip14.Items.Add(toolTipItem14)
        superToolTip14.MaxWidth = 210
        PrintPreviewBarItem34.SuperTip = superToolTip14
        ' 
        ' PrintPreviewBarItem35
        ' 
        PrintPreviewBarItem35.Caption = "RTF File"
        PrintPreviewBarItem35.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendRtf
        PrintPreviewBarItem35.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem35.Description = "Rich Text Format"
        PrintPreviewBarItem35.Enabled = False
        PrintPreviewBarItem35.Id = 103
        PrintPreviewBarItem35.Name = "PrintPreviewBarItem35"
        ' 
        ' superToolTip15
        ' 
        superToolTip15.FixedTooltipWidth = True
        toolTipTitleItem15.Text = "E-Mail As RTF"
        toolTipItem15.LeftIndent = 6
        toolTipItem15.Text = "Export the document to RTF and attach it to the e-mail."
        superToolTip15.Items.Add(toolTipTitleItem15)
        superToolTip15.Items.Add(toolTipItem15)
        superToolTip15.MaxWidth = 210
        PrintPreviewBarItem35.SuperTip = superToolTip15
        ' 
        ' PrintPreviewBarItem36
        ' 
        PrintPreviewBarItem36.Caption = "Image File"
        PrintPreviewBarItem36.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendGraphic
        PrintPreviewBarItem36.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem36.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        PrintPreviewBarItem36.Enabled = False
        PrintPreviewBarItem36.Id = 104
        PrintPreviewBarItem36.Name = "PrintPreviewBarItem36"
        ' 
        ' superToolTip16
        ' 
        superToolTip16.FixedTooltipWidth = True
        toolTipTitleItem16.Text = "E-Mail As Image"
        toolTipItem16.LeftIndent = 6
        toolTipItem16.Text = "Export the document to Image and attach it to the e-mail."
        superToolTip16.Items.Add(toolTipTitleItem16)
        superToolTip16.Items.Add(toolTipItem16)
        superToolTip16.MaxWidth = 210
        PrintPreviewBarItem36.SuperTip = superToolTip16
        ' 
        ' PrintPreviewBarItem37
        ' 
        PrintPreviewBarItem37.Caption = "PDF File"
        PrintPreviewBarItem37.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportPdf
        PrintPreviewBarItem37.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem37.Description = "Adobe Portable Document Format"
        PrintPreviewBarItem37.Enabled = False
        PrintPreviewBarItem37.Id = 105
        PrintPreviewBarItem37.Name = "PrintPreviewBarItem37"
        ' 
        ' superToolTip17
        ' 
        superToolTip17.FixedTooltipWidth = True
        toolTipTitleItem17.Text = "Export to PDF"
        toolTipItem17.LeftIndent = 6
        toolTipItem17.Text = "Export the document to PDF and save it to the file on a disk."
        superToolTip17.Items.Add(toolTipTitleItem17)
        superToolTip17.Items.Add(toolTipItem17)
        superToolTip17.MaxWidth = 210
        PrintPreviewBarItem37.SuperTip = superToolTip17
        ' 
        ' PrintPreviewBarItem38
        ' 
        PrintPreviewBarItem38.Caption = "HTML File"
        PrintPreviewBarItem38.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportHtm
        PrintPreviewBarItem38.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem38.Description = "Web Page"
        PrintPreviewBarItem38.Enabled = False
        PrintPreviewBarItem38.Id = 106
        PrintPreviewBarItem38.Name = "PrintPreviewBarItem38"
        ' 
        ' superToolTip18
        ' 
        superToolTip18.FixedTooltipWidth = True
        toolTipTitleItem18.Text = "Export to HTML"
        toolTipItem18.LeftIndent = 6
        toolTipItem18.Text = "Export the document to HTML and save it to the file on a disk."
        superToolTip18.Items.Add(toolTipTitleItem18)
        superToolTip18.Items.Add(toolTipItem18)
        superToolTip18.MaxWidth = 210
        PrintPreviewBarItem38.SuperTip = superToolTip18
        ' 
        ' PrintPreviewBarItem39
        ' 
        PrintPreviewBarItem39.Caption = "Text File"
        PrintPreviewBarItem39.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportTxt
        PrintPreviewBarItem39.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem39.Description = "Plain Text"
        PrintPreviewBarItem39.Enabled = False
        PrintPreviewBarItem39.Id = 107
        PrintPreviewBarItem39.Name = "PrintPreviewBarItem39"
        ' 
        ' superToolTip19
        ' 
        superToolTip19.FixedTooltipWidth = True
        toolTipTitleItem19.Text = "Export to Text"
        toolTipItem19.LeftIndent = 6
        toolTipItem19.Text = "Export the document to Text and save it to the file on a disk."
        superToolTip19.Items.Add(toolTipTitleItem19)
        superToolTip19.Items.Add(toolTipItem19)
        superToolTip19.MaxWidth = 210
        PrintPreviewBarItem39.SuperTip = superToolTip19
        ' 
        ' PrintPreviewBarItem40
        ' 
        PrintPreviewBarItem40.Caption = "CSV File"
        PrintPreviewBarItem40.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportCsv
        PrintPreviewBarItem40.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem40.Description = "Comma-Separated Values Text"
        PrintPreviewBarItem40.Enabled = False
        PrintPreviewBarItem40.Id = 108
        PrintPreviewBarItem40.Name = "PrintPreviewBarItem40"
        ' 
        ' superToolTip20
        ' 
        superToolTip20.FixedTooltipWidth = True
        toolTipTitleItem20.Text = "Export to CSV"
        toolTipItem20.LeftIndent = 6
        toolTipItem20.Text = "Export the document to CSV and save it to the file on a disk."
        superToolTip20.Items.Add(toolTipTitleItem20)
        superToolTip20.Items.Add(toolTipItem20)
        superToolTip20.MaxWidth = 210
        PrintPreviewBarItem40.SuperTip = superToolTip20
        ' 
        ' PrintPreviewBarItem41
        ' 
        PrintPreviewBarItem41.Caption = "MHT File"
        PrintPreviewBarItem41.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportMht
        PrintPreviewBarItem41.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem41.Description = "Single File Web Page"
        PrintPreviewBarItem41.Enabled = False
        PrintPreviewBarItem41.Id = 109
        PrintPreviewBarItem41.Name = "PrintPreviewBarItem41"
        ' 
        ' superToolTip21
        ' 
        superToolTip21.FixedTooltipWidth = True
        toolTipTitleItem21.Text = "Export to MHT"
        toolTipItem21.LeftIndent = 6
        toolTipItem21.Text = "Export the document to MHT and save it to the file on a disk."
        superToolTip21.Items.Add(toolTipTitleItem21)
        superToolTip21.Items.Add(toolTipItem21)
        superToolTip21.MaxWidth = 210
        PrintPreviewBarItem41.SuperTip = superToolTip21
        ' 
        ' PrintPreviewBarItem42
        ' 
        PrintPreviewBarItem42.Caption = "XLS File"
        PrintPreviewBarItem42.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXls
        PrintPreviewBarItem42.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem42.Description = "Microsoft Excel 2000-2003 Workbook"
        PrintPreviewBarItem42.Enabled = False
        PrintPreviewBarItem42.Id = 110
        PrintPreviewBarItem42.Name = "PrintPreviewBarItem42"
        ' 
        ' superToolTip22
        ' 
        superToolTip22.FixedTooltipWidth = True
        toolTipTitleItem22.Text = "Export to XLS"
        toolTipItem22.LeftIndent = 6
        toolTipItem22.Text = "Export the document to XLS and save it to the file on a disk."
        superToolTip22.Items.Add(toolTipTitleItem22)
        superToolTip22.Items.Add(toolTipItem22)
        superToolTip22.MaxWidth = 210
        PrintPreviewBarItem42.SuperTip = superToolTip22
        ' 
        ' PrintPreviewBarItem43
        ' 
        PrintPreviewBarItem43.Caption = "XLSX File"
        PrintPreviewBarItem43.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXlsx
        PrintPreviewBarItem43.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem43.Description = "Microsoft Excel 2007 Workbook"
        PrintPreviewBarItem43.Enabled = False
        PrintPreviewBarItem43.Id = 111
        PrintPreviewBarItem43.Name = "PrintPreviewBarItem43"
        ' 
        ' superToolTip23
        ' 
        superToolTip23.FixedTooltipWidth = True
        toolTipTitleItem23.Text = "Export to XLSX"
        toolTipItem23.LeftIndent = 6
        toolTipItem23.Text = "Export the document to XLSX and save it to the file on a disk."
        superToolTip23.Items.Add(toolTipTitleItem23)
        superToolTip23.Items.Add(toolTipItem23)
        superToolTip23.MaxWidth = 210
        PrintPreviewBarItem43.SuperTip = superToolTip23
        ' 
        ' PrintPreviewBarItem44
        ' 
        PrintPreviewBarItem44.Caption = "RTF File"
        PrintPreviewBarItem44.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportRtf
        PrintPreviewBarItem44.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem44.Description = "Rich Text Format"
        PrintPreviewBarItem44.Enabled = False
        PrintPreviewBarItem44.Id = 112
        PrintPreviewBarItem44.Name = "PrintPreviewBarItem44"
        ' 
        ' superToolTip24
        ' 
        superToolTip24.FixedTooltipWidth = True
        toolTipTitleItem24.Text = "Export to RTF"
        toolTipItem24.LeftIndent = 6
        toolTipItem24.Text = "Export the document to RTF and save it to the file on a disk."
        superToolTip24.Items.Add(toolTipTitleItem24)
        superToolTip24.Items.Add(toolTipItem24)
        superToolTip24.MaxWidth = 210
        PrintPreviewBarItem44.SuperTip = superToolTip24
        ' 
        ' PrintPreviewBarItem45
        ' 
        PrintPreviewBarItem45.Caption = "Image File"
        PrintPreviewBarItem45.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportGraphic
        PrintPreviewBarItem45.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem45.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        PrintPreviewBarItem45.Enabled = False
        PrintPreviewBarItem45.Id = 113
        PrintPreviewBarItem45.Name = "PrintPreviewBarItem45"
        ' 
        ' superToolTip25
        ' 
        superToolTip25.FixedTooltipWidth = True
        toolTipTitleItem25.Text = "Export to Image"
        toolTipItem25.LeftIndent = 6
        toolTipItem25.Text = "Export the document to Image and save it to the file on a disk."
        superToolTip25.Items.Add(toolTipTitleItem25)
        superToolTip25.Items.Add(toolTipItem25)
        superToolTip25.MaxWidth = 210
        PrintPreviewBarItem45.SuperTip = superToolTip25
        ' 
        ' PrintPreviewStaticItem1
        ' 
        PrintPreviewStaticItem1.Caption = "Nothing"
        PrintPreviewStaticItem1.Id = 116
        PrintPreviewStaticItem1.LeftIndent = 1
        PrintPreviewStaticItem1.Name = "PrintPreviewStaticItem1"
        PrintPreviewStaticItem1.RightIndent = 1
        PrintPreviewStaticItem1.Type = "PageOfPages"
        ' 
        ' BarStaticItem1
        ' 
        BarStaticItem1.Id = 117
        BarStaticItem1.Name = "BarStaticItem1"
        BarStaticItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        ' 
        ' ProgressBarEditItem1
        ' 
        ProgressBarEditItem1.ContextSpecifier = XrDesignRibbonController1
        ProgressBarEditItem1.Edit = RepositoryItemProgressBar1
        ProgressBarEditItem1.EditHeight = 12
        ProgressBarEditItem1.EditWidth = 150
        ProgressBarEditItem1.Id = 118
        ProgressBarEditItem1.Name = "ProgressBarEditItem1"
        ProgressBarEditItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        ' 
        ' RepositoryItemProgressBar1
        ' 
        RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        ' 
        ' PrintPreviewBarItem48
        ' 
        PrintPreviewBarItem48.Caption = "Stop"
        PrintPreviewBarItem48.Command = DevExpress.XtraPrinting.PrintingSystemCommand.StopPageBuilding
        PrintPreviewBarItem48.ContextSpecifier = XrDesignRibbonController1
        PrintPreviewBarItem48.Enabled = False
        PrintPreviewBarItem48.Hint = "Stop"
        PrintPreviewBarItem48.Id = 119
        PrintPreviewBarItem48.Name = "PrintPreviewBarItem48"
        PrintPreviewBarItem48.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        ' 
        ' BarButtonItem1
        ' 
        BarButtonItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        BarButtonItem1.Enabled = False
        BarButtonItem1.Id = 120
        BarButtonItem1.Name = "BarButtonItem1"
        BarButtonItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        ' 
        ' PrintPreviewStaticItem2
        ' 
        PrintPreviewStaticItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        PrintPreviewStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        PrintPreviewStaticItem2.Caption = "100%"
        PrintPreviewStaticItem2.Id = 121
        PrintPreviewStaticItem2.Name = "PrintPreviewStaticItem2"
        PrintPreviewStaticItem2.Type = "ZoomFactorText"
        PrintPreviewStaticItem2.Width = 42
        ' 
        ' ZoomTrackBarEditItem1
        ' 
        ZoomTrackBarEditItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        ZoomTrackBarEditItem1.ContextSpecifier = XrDesignRibbonController1
        ZoomTrackBarEditItem1.Edit = RepositoryItemZoomTrackBar1
        ZoomTrackBarEditItem1.EditWidth = 140
        ZoomTrackBarEditItem1.Enabled = False
        ZoomTrackBarEditItem1.Id = 122
        ZoomTrackBarEditItem1.Name = "ZoomTrackBarEditItem1"
        ZoomTrackBarEditItem1.Range = New Integer() {10, 500}
        ' 
        ' RepositoryItemZoomTrackBar1
        ' 
        RepositoryItemZoomTrackBar1.Alignment = DevExpress.Utils.VertAlignment.Center
        RepositoryItemZoomTrackBar1.AllowFocused = False
        RepositoryItemZoomTrackBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        RepositoryItemZoomTrackBar1.Maximum = 180
        RepositoryItemZoomTrackBar1.Middle = 90
        RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        ' 
        ' bbSaveDesign
        ' 
        bbSaveDesign.Caption = "Save"
        bbSaveDesign.Id = 123
        bbSaveDesign.ImageOptions.Image = CType(resources.GetObject("bbSaveDesign.ImageOptions.Image"), System.Drawing.Image)
        bbSaveDesign.ImageOptions.LargeImage = CType(resources.GetObject("bbSaveDesign.ImageOptions.LargeImage"), System.Drawing.Image)
        bbSaveDesign.LargeWidth = 55
        bbSaveDesign.Name = "bbSaveDesign"
        ' 
        ' mnu_Designer
        ' 
        mnu_Designer.Caption = "Designer"
        mnu_Designer.Enabled = False
        mnu_Designer.Id = 124
        mnu_Designer.ImageOptions.Image = CType(resources.GetObject("mnu_Designer.ImageOptions.Image"), System.Drawing.Image)
        mnu_Designer.ImageOptions.LargeImage = CType(resources.GetObject("mnu_Designer.ImageOptions.LargeImage"), System.Drawing.Image)
        mnu_Designer.Name = "mnu_Designer"
        ' 
        ' mnu_Scripts
        ' 
        mnu_Scripts.Caption = "Scripts"
        mnu_Scripts.Id = 125
        mnu_Scripts.ImageOptions.Image = CType(resources.GetObject("mnu_Scripts.ImageOptions.Image"), System.Drawing.Image)
        mnu_Scripts.ImageOptions.LargeImage = CType(resources.GetObject("mnu_Scripts.ImageOptions.LargeImage"), System.Drawing.Image)
        mnu_Scripts.Name = "mnu_Scripts"
        ' 
        ' mnu_RunReport
        ' 
        mnu_RunReport.Caption = "Run Report"
        mnu_RunReport.Id = 128
        mnu_RunReport.ImageOptions.Image = CType(resources.GetObject("mnu_RunReport.ImageOptions.Image"), System.Drawing.Image)
        mnu_RunReport.ImageOptions.LargeImage = CType(resources.GetObject("mnu_RunReport.ImageOptions.LargeImage"), System.Drawing.Image)
        mnu_RunReport.LargeWidth = 55
        mnu_RunReport.Name = "mnu_RunReport"
        ' 
        ' BarButtonItemSpacer
        ' 
        BarButtonItemSpacer.Enabled = False
        BarButtonItemSpacer.Id = 130
        BarButtonItemSpacer.Name = "BarButtonItemSpacer"
        ' 
        ' BarButtonItemSpacer2
        ' 
        BarButtonItemSpacer2.Enabled = False
        BarButtonItemSpacer2.Id = 131
        BarButtonItemSpacer2.Name = "BarButtonItemSpacer2"
        ' 
        ' bbSaveFields
        ' 
        bbSaveFields.Caption = "Save"
        bbSaveFields.Id = 133
        bbSaveFields.ImageOptions.Image = CType(resources.GetObject("bbSaveFields.ImageOptions.Image"), System.Drawing.Image)
        bbSaveFields.ImageOptions.LargeImage = CType(resources.GetObject("bbSaveFields.ImageOptions.LargeImage"), System.Drawing.Image)
        bbSaveFields.LargeWidth = 55
        bbSaveFields.Name = "bbSaveFields"
        ' 
        ' Mnu_RunQuery
        ' 
        Mnu_RunQuery.Caption = "Get Data"
        Mnu_RunQuery.Id = 134
        Mnu_RunQuery.ImageOptions.Image = CType(resources.GetObject("Mnu_RunQuery.ImageOptions.Image"), System.Drawing.Image)
        Mnu_RunQuery.ImageOptions.LargeImage = CType(resources.GetObject("Mnu_RunQuery.ImageOptions.LargeImage"), System.Drawing.Image)
        Mnu_RunQuery.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.R Or Keys.Control)
        Mnu_RunQuery.LargeWidth = 55
        Mnu_RunQuery.Name = "Mnu_RunQuery"
        ' 
        ' mnu_PropertiesQuery
        ' 
        mnu_PropertiesQuery.Caption = "Properties"
        mnu_PropertiesQuery.Id = 135
        mnu_PropertiesQuery.ImageOptions.Image = CType(resources.GetObject("mnu_PropertiesQuery.ImageOptions.Image"), System.Drawing.Image)
        mnu_PropertiesQuery.ImageOptions.LargeImage = CType(resources.GetObject("mnu_PropertiesQuery.ImageOptions.LargeImage"), System.Drawing.Image)
        mnu_PropertiesQuery.Name = "mnu_PropertiesQuery"
        ' 
        ' mnu_MapQuery
        ' 
        mnu_MapQuery.Caption = "Show Map"
        mnu_MapQuery.Id = 136
        mnu_MapQuery.ImageOptions.Image = CType(resources.GetObject("mnu_MapQuery.ImageOptions.Image"), System.Drawing.Image)
        mnu_MapQuery.ImageOptions.LargeImage = CType(resources.GetObject("mnu_MapQuery.ImageOptions.LargeImage"), System.Drawing.Image)
        mnu_MapQuery.Name = "mnu_MapQuery"
        ' 
        ' mnu_AddTableQuery
        ' 
        mnu_AddTableQuery.Caption = "Add Table"
        mnu_AddTableQuery.Id = 137
        mnu_AddTableQuery.ImageOptions.Image = CType(resources.GetObject("mnu_AddTableQuery.ImageOptions.Image"), System.Drawing.Image)
        mnu_AddTableQuery.ImageOptions.LargeImage = CType(resources.GetObject("mnu_AddTableQuery.ImageOptions.LargeImage"), System.Drawing.Image)
        mnu_AddTableQuery.Name = "mnu_AddTableQuery"
        ' 
        ' mnu_StatsQuery
        ' 
        mnu_StatsQuery.Caption = "Statistics"
        mnu_StatsQuery.Id = 138
        mnu_StatsQuery.ImageOptions.Image = CType(resources.GetObject("mnu_StatsQuery.ImageOptions.Image"), System.Drawing.Image)
        mnu_StatsQuery.ImageOptions.LargeImage = CType(resources.GetObject("mnu_StatsQuery.ImageOptions.LargeImage"), System.Drawing.Image)
        mnu_StatsQuery.Name = "mnu_StatsQuery"
        ' 
        ' mnu_DataDictionaryQuery
        ' 
        mnu_DataDictionaryQuery.Caption = "Data Dictionary"
        mnu_DataDictionaryQuery.Id = 139
        mnu_DataDictionaryQuery.ImageOptions.Image = CType(resources.GetObject("mnu_DataDictionaryQuery.ImageOptions.Image"), System.Drawing.Image)
        mnu_DataDictionaryQuery.ImageOptions.LargeImage = CType(resources.GetObject("mnu_DataDictionaryQuery.ImageOptions.LargeImage"), System.Drawing.Image)
        mnu_DataDictionaryQuery.Name = "mnu_DataDictionaryQuery"
        ' 
        ' mnu_SettingsQuery
        ' 
        mnu_SettingsQuery.Caption = "Query Options"
        mnu_SettingsQuery.Id = 140
        mnu_SettingsQuery.ImageOptions.Image = CType(resources.GetObject("mnu_SettingsQuery.ImageOptions.Image"), System.Drawing.Image)
        mnu_SettingsQuery.ImageOptions.LargeImage = CType(resources.GetObject("mnu_SettingsQuery.ImageOptions.LargeImage"), System.Drawing.Image)
        mnu_SettingsQuery.Name = "mnu_SettingsQuery"
        ' 
        ' BarButtonItemspacer3
        ' 
        BarButtonItemspacer3.Enabled = False
        BarButtonItemspacer3.Id = 143
        BarButtonItemspacer3.Name = "BarButtonItemspacer3"
        ' 
        ' mnu_saveTables
        ' 
        mnu_saveTables.Caption = " Save Changes"
        mnu_saveTables.Id = 145
        mnu_saveTables.LargeWidth = 65
        mnu_saveTables.Name = "mnu_saveTables"
        ' 
        ' mnu_TablesUndo
        ' 
        mnu_TablesUndo.Caption = "Undo"
        mnu_TablesUndo.Id = 146
        mnu_TablesUndo.LargeWidth = 65
        mnu_TablesUndo.Name = "mnu_TablesUndo"
        ' 
        ' Mnu_RunTable
        ' 
        Mnu_RunTable.Caption = "Run Wizard"
        Mnu_RunTable.Enabled = False
        Mnu_RunTable.Id = 147
        Mnu_RunTable.Name = "Mnu_RunTable"
        ' 
        ' mnu_ConvertTablesToQuery
        ' 
        mnu_ConvertTablesToQuery.Caption = "Convert to SQL Query"
        mnu_ConvertTablesToQuery.Id = 148
        mnu_ConvertTablesToQuery.Name = "mnu_ConvertTablesToQuery"
        ' 
        ' mnu_AddTableTables
        ' 
        mnu_AddTableTables.Caption = "Add Table"
        mnu_AddTableTables.Id = 149
        mnu_AddTableTables.Name = "mnu_AddTableTables"
        ' 
        ' mnu_MapTables
        ' 
        mnu_MapTables.Caption = "Show Map"
        mnu_MapTables.Id = 150
        mnu_MapTables.Name = "mnu_MapTables"
        ' 
        ' mnu_StatsTable
        ' 
        mnu_StatsTable.Caption = "Statistics"
        mnu_StatsTable.Id = 151
        mnu_StatsTable.Name = "mnu_StatsTable"
        ' 
        ' mnu_DataDictionaryTable
        ' 
        mnu_DataDictionaryTable.Caption = "Data Dictionary"
        mnu_DataDictionaryTable.Id = 152
        mnu_DataDictionaryTable.Name = "mnu_DataDictionaryTable"
        ' 
        ' mnu_SettingsTable
        ' 
        mnu_SettingsTable.Caption = "Query Options"
        mnu_SettingsTable.Id = 153
        mnu_SettingsTable.Name = "mnu_SettingsTable"
        ' 
        ' mnu_CloseTable
        ' 
        mnu_CloseTable.Caption = "Return to Columns"
        mnu_CloseTable.Id = 154
        mnu_CloseTable.Name = "mnu_CloseTable"
        ' 
        ' mnu_saveDashboard
        ' 
        mnu_saveDashboard.Caption = " Save Changes"
        mnu_saveDashboard.Id = 155
        mnu_saveDashboard.LargeWidth = 65
        mnu_saveDashboard.Name = "mnu_saveDashboard"
        ' 
        ' mnu_UndoDashboard
        ' 
        mnu_UndoDashboard.Caption = "Undo"
        mnu_UndoDashboard.Id = 156
        mnu_UndoDashboard.Name = "mnu_UndoDashboard"
        ' 
        ' nu_RunDashboard
        ' 
        nu_RunDashboard.Caption = "Run"
        nu_RunDashboard.Id = 157
        nu_RunDashboard.Name = "nu_RunDashboard"
        ' 
        ' mnu_ColumnsDashboard
        ' 
        mnu_ColumnsDashboard.Caption = "Columns"
        mnu_ColumnsDashboard.Id = 158
        mnu_ColumnsDashboard.Name = "mnu_ColumnsDashboard"
        ' 
        ' mnu_MathDashboard
        ' 
        mnu_MathDashboard.Caption = "Math Totals"
        mnu_MathDashboard.Id = 159
        mnu_MathDashboard.Name = "mnu_MathDashboard"
        ' 
        ' mnu_CloseDashboard
        ' 
        mnu_CloseDashboard.Caption = "Return to Columns"
        mnu_CloseDashboard.Id = 160
        mnu_CloseDashboard.Name = "mnu_CloseDashboard"
        ' 
        ' mnu_CalculatedFields
        ' 
        mnu_CalculatedFields.Caption = "Calculations"
        mnu_CalculatedFields.Id = 161
        mnu_CalculatedFields.ImageOptions.Image = CType(resources.GetObject("mnu_CalculatedFields.ImageOptions.Image"), System.Drawing.Image)
        mnu_CalculatedFields.ImageOptions.LargeImage = CType(resources.GetObject("mnu_CalculatedFields.ImageOptions.LargeImage"), System.Drawing.Image)
        mnu_CalculatedFields.Name = "mnu_CalculatedFields"
        ' 
        ' mnu_HelpTabelBuilder
        ' 
        mnu_HelpTabelBuilder.Caption = "Help"
        mnu_HelpTabelBuilder.Id = 167
        mnu_HelpTabelBuilder.ImageOptions.LargeImage = CType(resources.GetObject("mnu_HelpTabelBuilder.ImageOptions.LargeImage"), System.Drawing.Image)
        mnu_HelpTabelBuilder.Name = "mnu_HelpTabelBuilder"
        ' 
        ' BarButtonItem2
        ' 
        BarButtonItem2.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        BarButtonItem2.Caption = "Hide Bands"
        BarButtonItem2.Id = 170
        BarButtonItem2.ImageOptions.Image = CType(resources.GetObject("BarButtonItem2.ImageOptions.Image"), System.Drawing.Image)
        BarButtonItem2.Name = "BarButtonItem2"
        ' 
        ' mnu_Formatting
        ' 
        mnu_Formatting.Caption = "Apply Format Rule"
        mnu_Formatting.Id = 171
        mnu_Formatting.ImageOptions.Image = CType(resources.GetObject("mnu_Formatting.ImageOptions.Image"), System.Drawing.Image)
        mnu_Formatting.ImageOptions.LargeImage = CType(resources.GetObject("mnu_Formatting.ImageOptions.LargeImage"), System.Drawing.Image)
        mnu_Formatting.Name = "mnu_Formatting"
        ' 
        ' mnu_FormatRules
        ' 
        mnu_FormatRules.Caption = "Format Rules"
        mnu_FormatRules.Id = 172
        mnu_FormatRules.ImageOptions.Image = CType(resources.GetObject("mnu_FormatRules.ImageOptions.Image"), System.Drawing.Image)
        mnu_FormatRules.ImageOptions.LargeImage = CType(resources.GetObject("mnu_FormatRules.ImageOptions.LargeImage"), System.Drawing.Image)
        mnu_FormatRules.Name = "mnu_FormatRules"
        ' 
        ' bbSaveReminders
        ' 
        bbSaveReminders.Caption = "Save"
        bbSaveReminders.Id = 174
        bbSaveReminders.ImageOptions.Image = CType(resources.GetObject("bbSaveReminders.ImageOptions.Image"), System.Drawing.Image)
        bbSaveReminders.ImageOptions.LargeImage = CType(resources.GetObject("bbSaveReminders.ImageOptions.LargeImage"), System.Drawing.Image)
        bbSaveReminders.LargeWidth = 55
        bbSaveReminders.Name = "bbSaveReminders"
        ' 
        ' bbHTMLLeft
        ' 
        bbHTMLLeft.Caption = "Left"
        bbHTMLLeft.Id = 175
        bbHTMLLeft.ImageOptions.Image = CType(resources.GetObject("bbHTMLLeft.ImageOptions.Image"), System.Drawing.Image)
        bbHTMLLeft.ImageOptions.LargeImage = CType(resources.GetObject("bbHTMLLeft.ImageOptions.LargeImage"), System.Drawing.Image)
        bbHTMLLeft.Name = "bbHTMLLeft"
        ' 
        ' bbHTMLCenter
        ' 
        bbHTMLCenter.Caption = "Center"
        bbHTMLCenter.Id = 176
        bbHTMLCenter.ImageOptions.Image = CType(resources.GetObject("bbHTMLCenter.ImageOptions.Image"), System.Drawing.Image)
        bbHTMLCenter.ImageOptions.LargeImage = CType(resources.GetObject("bbHTMLCenter.ImageOptions.LargeImage"), System.Drawing.Image)
        bbHTMLCenter.Name = "bbHTMLCenter"
        ' 
        ' bbHTMLRitgh
        ' 
        bbHTMLRitgh.Caption = "Right"
        bbHTMLRitgh.Id = 177
        bbHTMLRitgh.ImageOptions.Image = CType(resources.GetObject("bbHTMLRitgh.ImageOptions.Image"), System.Drawing.Image)
        bbHTMLRitgh.ImageOptions.LargeImage = CType(resources.GetObject("bbHTMLRitgh.ImageOptions.LargeImage"), System.Drawing.Image)
        bbHTMLRitgh.Name = "bbHTMLRitgh"
        ' 
        ' bbHTMLJustify
        ' 
        bbHTMLJustify.Caption = "Justify"
        bbHTMLJustify.Id = 178
        bbHTMLJustify.ImageOptions.Image = CType(resources.GetObject("bbHTMLJustify.ImageOptions.Image"), System.Drawing.Image)
        bbHTMLJustify.ImageOptions.LargeImage = CType(resources.GetObject("bbHTMLJustify.ImageOptions.LargeImage"), System.Drawing.Image)
        bbHTMLJustify.Name = "bbHTMLJustify"
        ' 
        ' bbHTMLBold
        ' 
        bbHTMLBold.Caption = "Bold"
        bbHTMLBold.Id = 179
        bbHTMLBold.ImageOptions.Image = CType(resources.GetObject("bbHTMLBold.ImageOptions.Image"), System.Drawing.Image)
        bbHTMLBold.ImageOptions.LargeImage = CType(resources.GetObject("bbHTMLBold.ImageOptions.LargeImage"), System.Drawing.Image)
        bbHTMLBold.Name = "bbHTMLBold"
        ' 
        ' bbHTMLItalic
        ' 
        bbHTMLItalic.Caption = "Italic"
        bbHTMLItalic.Id = 180
        bbHTMLItalic.ImageOptions.Image = CType(resources.GetObject("bbHTMLItalic.ImageOptions.Image"), System.Drawing.Image)
        bbHTMLItalic.ImageOptions.LargeImage = CType(resources.GetObject("bbHTMLItalic.ImageOptions.LargeImage"), System.Drawing.Image)
        bbHTMLItalic.Name = "bbHTMLItalic"
        ' 
        ' bbHTMLUnderline
        ' 
        bbHTMLUnderline.Caption = "Underline"
        bbHTMLUnderline.Id = 181
        bbHTMLUnderline.ImageOptions.Image = CType(resources.GetObject("bbHTMLUnderline.ImageOptions.Image"), System.Drawing.Image)
        bbHTMLUnderline.ImageOptions.LargeImage = CType(resources.GetObject("bbHTMLUnderline.ImageOptions.LargeImage"), System.Drawing.Image)
    End Sub

End Class
