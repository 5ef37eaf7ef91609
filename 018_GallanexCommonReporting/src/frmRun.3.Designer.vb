Partial Class frmRun
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRun))
        Dim superToolTip61 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem61 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem61 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip62 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem62 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem62 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip63 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem63 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem63 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip64 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem64 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem64 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip65 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem65 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem65 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip66 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem66 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem66 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip67 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem67 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem67 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip68 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem68 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem68 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip69 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem69 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem69 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip70 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem70 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem70 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip71 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem71 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem71 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip72 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem72 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem72 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip73 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem73 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem73 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip74 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem74 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem74 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip75 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem75 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem75 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip76 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem76 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem76 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip77 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem77 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem77 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip78 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem78 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem78 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip79 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem79 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem79 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip80 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem80 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem80 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip81 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem81 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem81 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip82 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem82 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem82 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip83 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem83 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem83 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip84 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem84 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem84 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip85 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem85 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem85 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip86 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem86 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem86 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip87 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem87 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem87 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip88 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem88 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem88 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip89 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem89 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem89 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip90 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem90 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem90 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip91 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem91 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem91 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip92 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem92 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem92 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        '
        'PrintPreviewBarItem56
        '
        Me.PrintPreviewBarItem56.Name = "PrintPreviewBarItem56"
        Me.PrintPreviewBarItem56.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        superToolTip61.FixedTooltipWidth = True
        toolTipTitleItem61.Text = "Zoom"
        toolTipItem61.LeftIndent = 6
        toolTipItem61.Text = "Change the zoom level of the document preview."
        superToolTip61.Items.Add(toolTipTitleItem61)
        superToolTip61.Items.Add(toolTipItem61)
        superToolTip61.MaxWidth = 210
        Me.PrintPreviewBarItem56.SuperTip = superToolTip61
        '
        'PrintPreviewBarItem57
        '
        Me.PrintPreviewBarItem57.Caption = "First Page"
        Me.PrintPreviewBarItem57.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowFirstPage
        Me.PrintPreviewBarItem57.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem57.Enabled = False
        Me.PrintPreviewBarItem57.Id = 77
        Me.PrintPreviewBarItem57.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ShowFirstPage
        Me.PrintPreviewBarItem57.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ShowFirstPageLarge
        Me.PrintPreviewBarItem57.Name = "PrintPreviewBarItem57"
        Me.PrintPreviewBarItem57.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        superToolTip62.FixedTooltipWidth = True
        toolTipTitleItem62.Text = "First Page (Ctrl+Home)"
        toolTipItem62.LeftIndent = 6
        toolTipItem62.Text = "Navigate to the first page of the document."
        superToolTip62.Items.Add(toolTipTitleItem62)
        superToolTip62.Items.Add(toolTipItem62)
        superToolTip62.MaxWidth = 210
        Me.PrintPreviewBarItem57.SuperTip = superToolTip62
        '
        'PrintPreviewBarItem58
        '
        Me.PrintPreviewBarItem58.Caption = "Previous Page"
        Me.PrintPreviewBarItem58.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowPrevPage
        Me.PrintPreviewBarItem58.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem58.Enabled = False
        Me.PrintPreviewBarItem58.Id = 78
        Me.PrintPreviewBarItem58.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ShowPrevPage
        Me.PrintPreviewBarItem58.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ShowPrevPageLarge
        Me.PrintPreviewBarItem58.Name = "PrintPreviewBarItem58"
        Me.PrintPreviewBarItem58.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        superToolTip63.FixedTooltipWidth = True
        toolTipTitleItem63.Text = "Previous Page (PageUp)"
        toolTipItem63.LeftIndent = 6
        toolTipItem63.Text = "Navigate to the previous page of the document."
        superToolTip63.Items.Add(toolTipTitleItem63)
        superToolTip63.Items.Add(toolTipItem63)
        superToolTip63.MaxWidth = 210
        Me.PrintPreviewBarItem58.SuperTip = superToolTip63
        '
        'PrintPreviewBarItem59
        '
        Me.PrintPreviewBarItem59.Caption = "Next  Page "
        Me.PrintPreviewBarItem59.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowNextPage
        Me.PrintPreviewBarItem59.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem59.Enabled = False
        Me.PrintPreviewBarItem59.Id = 79
        Me.PrintPreviewBarItem59.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ShowNextPage
        Me.PrintPreviewBarItem59.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ShowNextPageLarge
        Me.PrintPreviewBarItem59.Name = "PrintPreviewBarItem59"
        Me.PrintPreviewBarItem59.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        superToolTip64.FixedTooltipWidth = True
        toolTipTitleItem64.Text = "Next Page (PageDown)"
        toolTipItem64.LeftIndent = 6
        toolTipItem64.Text = "Navigate to the next page of the document."
        superToolTip64.Items.Add(toolTipTitleItem64)
        superToolTip64.Items.Add(toolTipItem64)
        superToolTip64.MaxWidth = 210
        Me.PrintPreviewBarItem59.SuperTip = superToolTip64
        '
        'PrintPreviewBarItem60
        '
        Me.PrintPreviewBarItem60.Caption = "Last  Page "
        Me.PrintPreviewBarItem60.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowLastPage
        Me.PrintPreviewBarItem60.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem60.Enabled = False
        Me.PrintPreviewBarItem60.Id = 80
        Me.PrintPreviewBarItem60.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ShowLastPage
        Me.PrintPreviewBarItem60.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ShowLastPageLarge
        Me.PrintPreviewBarItem60.Name = "PrintPreviewBarItem60"
        Me.PrintPreviewBarItem60.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        superToolTip65.FixedTooltipWidth = True
        toolTipTitleItem65.Text = "Last Page (Ctrl+End)"
        toolTipItem65.LeftIndent = 6
        toolTipItem65.Text = "Navigate to the last page of the document."
        superToolTip65.Items.Add(toolTipTitleItem65)
        superToolTip65.Items.Add(toolTipItem65)
        superToolTip65.MaxWidth = 210
        Me.PrintPreviewBarItem60.SuperTip = superToolTip65
        '
        'PrintPreviewBarItem61
        '
        Me.PrintPreviewBarItem61.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem61.Caption = "Many Pages"
        Me.PrintPreviewBarItem61.Command = DevExpress.XtraPrinting.PrintingSystemCommand.MultiplePages
        Me.PrintPreviewBarItem61.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem61.Enabled = False
        Me.PrintPreviewBarItem61.Id = 81
        Me.PrintPreviewBarItem61.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_MultiplePages
        Me.PrintPreviewBarItem61.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_MultiplePagesLarge
        Me.PrintPreviewBarItem61.Name = "PrintPreviewBarItem61"
        superToolTip66.FixedTooltipWidth = True
        toolTipTitleItem66.Text = "View Many Pages"
        toolTipItem66.LeftIndent = 6
        toolTipItem66.Text = "Choose the page layout to arrange the document pages in preview."
        superToolTip66.Items.Add(toolTipTitleItem66)
        superToolTip66.Items.Add(toolTipItem66)
        superToolTip66.MaxWidth = 210
        Me.PrintPreviewBarItem61.SuperTip = superToolTip66
        '
        'PrintPreviewBarItem62
        '
        Me.PrintPreviewBarItem62.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem62.Caption = "Page Color"
        Me.PrintPreviewBarItem62.Command = DevExpress.XtraPrinting.PrintingSystemCommand.FillBackground
        Me.PrintPreviewBarItem62.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem62.Enabled = False
        Me.PrintPreviewBarItem62.Id = 82
        Me.PrintPreviewBarItem62.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_FillBackground
        Me.PrintPreviewBarItem62.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_FillBackgroundLarge
        Me.PrintPreviewBarItem62.LargeWidth = 50
        Me.PrintPreviewBarItem62.Name = "PrintPreviewBarItem62"
        superToolTip67.FixedTooltipWidth = True
        toolTipTitleItem67.Text = "Background Color"
        toolTipItem67.LeftIndent = 6
        toolTipItem67.Text = "Choose a color for the background of the document pages."
        superToolTip67.Items.Add(toolTipTitleItem67)
        superToolTip67.Items.Add(toolTipItem67)
        superToolTip67.MaxWidth = 210
        Me.PrintPreviewBarItem62.SuperTip = superToolTip67
        '
        'PrintPreviewBarItem63
        '
        Me.PrintPreviewBarItem63.Caption = "Watermark"
        Me.PrintPreviewBarItem63.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Watermark
        Me.PrintPreviewBarItem63.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem63.Enabled = False
        Me.PrintPreviewBarItem63.Id = 83
        Me.PrintPreviewBarItem63.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_Watermark
        Me.PrintPreviewBarItem63.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_WatermarkLarge
        Me.PrintPreviewBarItem63.LargeWidth = 65
        Me.PrintPreviewBarItem63.Name = "PrintPreviewBarItem63"
        superToolTip68.FixedTooltipWidth = True
        toolTipTitleItem68.Text = "Watermark"
        toolTipItem68.LeftIndent = 6
        toolTipItem68.Text = "Insert ghosted text or image behind the content of a page." & (Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)) & (Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)) & "This is often used to indicate that a document is to be treated specially."
        superToolTip68.Items.Add(toolTipTitleItem68)
        superToolTip68.Items.Add(toolTipItem68)
        superToolTip68.MaxWidth = 210
        Me.PrintPreviewBarItem63.SuperTip = superToolTip68
        '
        'PrintPreviewBarItem64
        '
        Me.PrintPreviewBarItem64.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem64.Caption = "Export To"
        Me.PrintPreviewBarItem64.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportFile
        Me.PrintPreviewBarItem64.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem64.Enabled = False
        Me.PrintPreviewBarItem64.Id = 84
        Me.PrintPreviewBarItem64.ImageOptions.Image = CType(resources.GetObject("PrintPreviewBarItem64.ImageOptions.Image"), System.Drawing.Image)
        Me.PrintPreviewBarItem64.ImageOptions.LargeImage = CType(resources.GetObject("PrintPreviewBarItem64.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.PrintPreviewBarItem64.Name = "PrintPreviewBarItem64"
        superToolTip69.FixedTooltipWidth = True
        toolTipTitleItem69.Text = "Export To..."
        toolTipItem69.LeftIndent = 6
        toolTipItem69.Text = "Export the current document in one of the available formats, and save it to the f" & _
    "ile on a disk."
        superToolTip69.Items.Add(toolTipTitleItem69)
        superToolTip69.Items.Add(toolTipItem69)
        superToolTip69.MaxWidth = 210
        Me.PrintPreviewBarItem64.SuperTip = superToolTip69
        '
        'PrintPreviewBarItem65
        '
        Me.PrintPreviewBarItem65.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem65.Caption = "E-Mail As"
        Me.PrintPreviewBarItem65.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendFile
        Me.PrintPreviewBarItem65.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem65.Enabled = False
        Me.PrintPreviewBarItem65.Id = 85
        Me.PrintPreviewBarItem65.ImageOptions.Image = CType(resources.GetObject("PrintPreviewBarItem65.ImageOptions.Image"), System.Drawing.Image)
        Me.PrintPreviewBarItem65.ImageOptions.LargeImage = CType(resources.GetObject("PrintPreviewBarItem65.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.PrintPreviewBarItem65.Name = "PrintPreviewBarItem65"
        superToolTip70.FixedTooltipWidth = True
        toolTipTitleItem70.Text = "E-Mail As..."
        toolTipItem70.LeftIndent = 6
        toolTipItem70.Text = "Export the current document in one of the available formats, and attach it to the" & _
    " e-mail."
        superToolTip70.Items.Add(toolTipTitleItem70)
        superToolTip70.Items.Add(toolTipItem70)
        superToolTip70.MaxWidth = 210
        Me.PrintPreviewBarItem65.SuperTip = superToolTip70
        '
        'PrintPreviewBarItem67
        '
        Me.PrintPreviewBarItem67.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem67.Caption = "Orient"
        Me.PrintPreviewBarItem67.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageOrientation
        Me.PrintPreviewBarItem67.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem67.Enabled = False
        Me.PrintPreviewBarItem67.Id = 87
        Me.PrintPreviewBarItem67.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_PageOrientation
        Me.PrintPreviewBarItem67.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_PageOrientationLarge
        Me.PrintPreviewBarItem67.LargeWidth = 50
        Me.PrintPreviewBarItem67.Name = "PrintPreviewBarItem67"
        superToolTip71.FixedTooltipWidth = True
        toolTipTitleItem71.Text = "Page Orientation"
        toolTipItem71.LeftIndent = 6
        toolTipItem71.Text = "Switch the pages between portrait and landscape layouts."
        superToolTip71.Items.Add(toolTipTitleItem71)
        superToolTip71.Items.Add(toolTipItem71)
        superToolTip71.MaxWidth = 210
        Me.PrintPreviewBarItem67.SuperTip = superToolTip71
        '
        'PrintPreviewBarItem68
        '
        Me.PrintPreviewBarItem68.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem68.Caption = "Size"
        Me.PrintPreviewBarItem68.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PaperSize
        Me.PrintPreviewBarItem68.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem68.Enabled = False
        Me.PrintPreviewBarItem68.Id = 88
        Me.PrintPreviewBarItem68.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_PaperSize
        Me.PrintPreviewBarItem68.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_PaperSizeLarge
        Me.PrintPreviewBarItem68.Name = "PrintPreviewBarItem68"
        superToolTip72.FixedTooltipWidth = True
        toolTipTitleItem72.Text = "Page Size"
        toolTipItem72.LeftIndent = 6
        toolTipItem72.Text = "Choose the paper size of the document."
        superToolTip72.Items.Add(toolTipTitleItem72)
        superToolTip72.Items.Add(toolTipItem72)
        superToolTip72.MaxWidth = 210
        Me.PrintPreviewBarItem68.SuperTip = superToolTip72
        '
        'PrintPreviewBarItem69
        '
        Me.PrintPreviewBarItem69.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem69.Caption = "Margins"
        Me.PrintPreviewBarItem69.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageMargins
        Me.PrintPreviewBarItem69.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem69.Enabled = False
        Me.PrintPreviewBarItem69.Id = 89
        Me.PrintPreviewBarItem69.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_PageMargins
        Me.PrintPreviewBarItem69.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_PageMarginsLarge
        Me.PrintPreviewBarItem69.LargeWidth = 50
        Me.PrintPreviewBarItem69.Name = "PrintPreviewBarItem69"
        superToolTip73.FixedTooltipWidth = True
        toolTipTitleItem73.Text = "Page Margins"
        toolTipItem73.LeftIndent = 6
        toolTipItem73.Text = "Select the margin sizes for the entire document." & (Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)) & (Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)) & "To apply specific margin sizes to the docu" & _
    "ment, click Custom Margins."
        superToolTip73.Items.Add(toolTipTitleItem73)
        superToolTip73.Items.Add(toolTipItem73)
        superToolTip73.MaxWidth = 210
        Me.PrintPreviewBarItem69.SuperTip = superToolTip73
        '
        'PrintPreviewBarItem70
        '
        Me.PrintPreviewBarItem70.Caption = "PDF File"
        Me.PrintPreviewBarItem70.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendPdf
        Me.PrintPreviewBarItem70.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem70.Description = "Adobe Portable Document Format"
        Me.PrintPreviewBarItem70.Enabled = False
        Me.PrintPreviewBarItem70.Id = 90
        Me.PrintPreviewBarItem70.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendPdf
        Me.PrintPreviewBarItem70.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendPdfLarge
        Me.PrintPreviewBarItem70.Name = "PrintPreviewBarItem70"
        superToolTip74.FixedTooltipWidth = True
        toolTipTitleItem74.Text = "E-Mail As PDF"
        toolTipItem74.LeftIndent = 6
        toolTipItem74.Text = "Export the document to PDF and attach it to the e-mail."
        superToolTip74.Items.Add(toolTipTitleItem74)
        superToolTip74.Items.Add(toolTipItem74)
        superToolTip74.MaxWidth = 210
        Me.PrintPreviewBarItem70.SuperTip = superToolTip74
        '
        'PrintPreviewBarItem71
        '
        Me.PrintPreviewBarItem71.Caption = "Text File"
        Me.PrintPreviewBarItem71.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendTxt
        Me.PrintPreviewBarItem71.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem71.Description = "Plain Text"
        Me.PrintPreviewBarItem71.Enabled = False
        Me.PrintPreviewBarItem71.Id = 91
        Me.PrintPreviewBarItem71.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendTxt
        Me.PrintPreviewBarItem71.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendTxtLarge
        Me.PrintPreviewBarItem71.Name = "PrintPreviewBarItem71"
        superToolTip75.FixedTooltipWidth = True
        toolTipTitleItem75.Text = "E-Mail As Text"
        toolTipItem75.LeftIndent = 6
        toolTipItem75.Text = "Export the document to Text and attach it to the e-mail."
        superToolTip75.Items.Add(toolTipTitleItem75)
        superToolTip75.Items.Add(toolTipItem75)
        superToolTip75.MaxWidth = 210
        Me.PrintPreviewBarItem71.SuperTip = superToolTip75
        '
        'PrintPreviewBarItem72
        '
        Me.PrintPreviewBarItem72.Caption = "CSV File"
        Me.PrintPreviewBarItem72.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendCsv
        Me.PrintPreviewBarItem72.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem72.Description = "Comma-Separated Values Text"
        Me.PrintPreviewBarItem72.Enabled = False
        Me.PrintPreviewBarItem72.Id = 92
        Me.PrintPreviewBarItem72.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendCsv
        Me.PrintPreviewBarItem72.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendCsvLarge
        Me.PrintPreviewBarItem72.Name = "PrintPreviewBarItem72"
        superToolTip76.FixedTooltipWidth = True
        toolTipTitleItem76.Text = "E-Mail As CSV"
        toolTipItem76.LeftIndent = 6
        toolTipItem76.Text = "Export the document to CSV and attach it to the e-mail."
        superToolTip76.Items.Add(toolTipTitleItem76)
        superToolTip76.Items.Add(toolTipItem76)
        superToolTip76.MaxWidth = 210
        Me.PrintPreviewBarItem72.SuperTip = superToolTip76
        '
        'PrintPreviewBarItem73
        '
        Me.PrintPreviewBarItem73.Caption = "MHT File"
        Me.PrintPreviewBarItem73.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendMht
        Me.PrintPreviewBarItem73.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem73.Description = "Single File Web Page"
        Me.PrintPreviewBarItem73.Enabled = False
        Me.PrintPreviewBarItem73.Id = 93
        Me.PrintPreviewBarItem73.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendMht
        Me.PrintPreviewBarItem73.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendMhtLarge
        Me.PrintPreviewBarItem73.Name = "PrintPreviewBarItem73"
        superToolTip77.FixedTooltipWidth = True
        toolTipTitleItem77.Text = "E-Mail As MHT"
        toolTipItem77.LeftIndent = 6
        toolTipItem77.Text = "Export the document to MHT and attach it to the e-mail."
        superToolTip77.Items.Add(toolTipTitleItem77)
        superToolTip77.Items.Add(toolTipItem77)
        superToolTip77.MaxWidth = 210
        Me.PrintPreviewBarItem73.SuperTip = superToolTip77
        '
        'PrintPreviewBarItem74
        '
        Me.PrintPreviewBarItem74.Caption = "XLS File"
        Me.PrintPreviewBarItem74.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXls
        Me.PrintPreviewBarItem74.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem74.Description = "Excel 2000-2003 Workbook"
        Me.PrintPreviewBarItem74.Enabled = False
        Me.PrintPreviewBarItem74.Id = 94
        Me.PrintPreviewBarItem74.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendXls
        Me.PrintPreviewBarItem74.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendXlsLarge
        Me.PrintPreviewBarItem74.Name = "PrintPreviewBarItem74"
        superToolTip78.FixedTooltipWidth = True
        toolTipTitleItem78.Text = "E-Mail As XLS"
        toolTipItem78.LeftIndent = 6
        toolTipItem78.Text = "Export the document to XLS and attach it to the e-mail."
        superToolTip78.Items.Add(toolTipTitleItem78)
        superToolTip78.Items.Add(toolTipItem78)
        superToolTip78.MaxWidth = 210
        Me.PrintPreviewBarItem74.SuperTip = superToolTip78
        '
        'PrintPreviewBarItem75
        '
        Me.PrintPreviewBarItem75.Caption = "XLSX File"
        Me.PrintPreviewBarItem75.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXlsx
        Me.PrintPreviewBarItem75.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem75.Description = "Excel 2007 Workbook"
        Me.PrintPreviewBarItem75.Enabled = False
        Me.PrintPreviewBarItem75.Id = 95
        Me.PrintPreviewBarItem75.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendXlsx
        Me.PrintPreviewBarItem75.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendXlsxLarge
        Me.PrintPreviewBarItem75.Name = "PrintPreviewBarItem75"
        superToolTip79.FixedTooltipWidth = True
        toolTipTitleItem79.Text = "E-Mail As XLSX"
        toolTipItem79.LeftIndent = 6
        toolTipItem79.Text = "Export the document to XLSX and attach it to the e-mail."
        superToolTip79.Items.Add(toolTipTitleItem79)
        superToolTip79.Items.Add(toolTipItem79)
        superToolTip79.MaxWidth = 210
        Me.PrintPreviewBarItem75.SuperTip = superToolTip79
        '
        'PrintPreviewBarItem76
        '
        Me.PrintPreviewBarItem76.Caption = "RTF File"
        Me.PrintPreviewBarItem76.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendRtf
        Me.PrintPreviewBarItem76.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem76.Description = "Rich Text Format"
        Me.PrintPreviewBarItem76.Enabled = False
        Me.PrintPreviewBarItem76.Id = 96
        Me.PrintPreviewBarItem76.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendRtf
        Me.PrintPreviewBarItem76.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendRtfLarge
        Me.PrintPreviewBarItem76.Name = "PrintPreviewBarItem76"
        superToolTip80.FixedTooltipWidth = True
        toolTipTitleItem80.Text = "E-Mail As RTF"
        toolTipItem80.LeftIndent = 6
        toolTipItem80.Text = "Export the document to RTF and attach it to the e-mail."
        superToolTip80.Items.Add(toolTipTitleItem80)
        superToolTip80.Items.Add(toolTipItem80)
        superToolTip80.MaxWidth = 210
        Me.PrintPreviewBarItem76.SuperTip = superToolTip80
        '
        'PrintPreviewBarItem77
        '
        Me.PrintPreviewBarItem77.Caption = "Image File"
        Me.PrintPreviewBarItem77.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendGraphic
        Me.PrintPreviewBarItem77.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem77.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        Me.PrintPreviewBarItem77.Enabled = False
        Me.PrintPreviewBarItem77.Id = 97
        Me.PrintPreviewBarItem77.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendGraphic
        Me.PrintPreviewBarItem77.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SendGraphicLarge
        Me.PrintPreviewBarItem77.Name = "PrintPreviewBarItem77"
        superToolTip81.FixedTooltipWidth = True
        toolTipTitleItem81.Text = "E-Mail As Image"
        toolTipItem81.LeftIndent = 6
        toolTipItem81.Text = "Export the document to Image and attach it to the e-mail."
        superToolTip81.Items.Add(toolTipTitleItem81)
        superToolTip81.Items.Add(toolTipItem81)
        superToolTip81.MaxWidth = 210
        Me.PrintPreviewBarItem77.SuperTip = superToolTip81
        '
        'PrintPreviewBarItem78
        '
        Me.PrintPreviewBarItem78.Caption = "PDF File"
        Me.PrintPreviewBarItem78.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportPdf
        Me.PrintPreviewBarItem78.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem78.Description = "Adobe Portable Document Format"
        Me.PrintPreviewBarItem78.Enabled = False
        Me.PrintPreviewBarItem78.Id = 98
        Me.PrintPreviewBarItem78.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportPdf
        Me.PrintPreviewBarItem78.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportPdfLarge
        Me.PrintPreviewBarItem78.Name = "PrintPreviewBarItem78"
        superToolTip82.FixedTooltipWidth = True
        toolTipTitleItem82.Text = "Export to PDF"
        toolTipItem82.LeftIndent = 6
        toolTipItem82.Text = "Export the document to PDF and save it to the file on a disk."
        superToolTip82.Items.Add(toolTipTitleItem82)
        superToolTip82.Items.Add(toolTipItem82)
        superToolTip82.MaxWidth = 210
        Me.PrintPreviewBarItem78.SuperTip = superToolTip82
        '
        'PrintPreviewBarItem79
        '
        Me.PrintPreviewBarItem79.Caption = "HTML File"
        Me.PrintPreviewBarItem79.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportHtm
        Me.PrintPreviewBarItem79.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem79.Description = "Web Page"
        Me.PrintPreviewBarItem79.Enabled = False
        Me.PrintPreviewBarItem79.Id = 99
        Me.PrintPreviewBarItem79.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportHtm
        Me.PrintPreviewBarItem79.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportHtmLarge
        Me.PrintPreviewBarItem79.Name = "PrintPreviewBarItem79"
        superToolTip83.FixedTooltipWidth = True
        toolTipTitleItem83.Text = "Export to HTML"
        toolTipItem83.LeftIndent = 6
        toolTipItem83.Text = "Export the document to HTML and save it to the file on a disk."
        superToolTip83.Items.Add(toolTipTitleItem83)
        superToolTip83.Items.Add(toolTipItem83)
        superToolTip83.MaxWidth = 210
        Me.PrintPreviewBarItem79.SuperTip = superToolTip83
        '
        'PrintPreviewBarItem80
        '
        Me.PrintPreviewBarItem80.Caption = "Text File"
        Me.PrintPreviewBarItem80.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportTxt
        Me.PrintPreviewBarItem80.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem80.Description = "Plain Text"
        Me.PrintPreviewBarItem80.Enabled = False
        Me.PrintPreviewBarItem80.Id = 100
        Me.PrintPreviewBarItem80.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportTxt
        Me.PrintPreviewBarItem80.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportTxtLarge
        Me.PrintPreviewBarItem80.Name = "PrintPreviewBarItem80"
        superToolTip84.FixedTooltipWidth = True
        toolTipTitleItem84.Text = "Export to Text"
        toolTipItem84.LeftIndent = 6
        toolTipItem84.Text = "Export the document to Text and save it to the file on a disk."
        superToolTip84.Items.Add(toolTipTitleItem84)
        superToolTip84.Items.Add(toolTipItem84)
        superToolTip84.MaxWidth = 210
        Me.PrintPreviewBarItem80.SuperTip = superToolTip84
        '
        'PrintPreviewBarItem81
        '
        Me.PrintPreviewBarItem81.Caption = "CSV File"
        Me.PrintPreviewBarItem81.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportCsv
        Me.PrintPreviewBarItem81.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem81.Description = "Comma-Separated Values Text"
        Me.PrintPreviewBarItem81.Enabled = False
        Me.PrintPreviewBarItem81.Id = 101
        Me.PrintPreviewBarItem81.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportCsv
        Me.PrintPreviewBarItem81.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportCsvLarge
        Me.PrintPreviewBarItem81.Name = "PrintPreviewBarItem81"
        superToolTip85.FixedTooltipWidth = True
        toolTipTitleItem85.Text = "Export to CSV"
        toolTipItem85.LeftIndent = 6
        toolTipItem85.Text = "Export the document to CSV and save it to the file on a disk."
        superToolTip85.Items.Add(toolTipTitleItem85)
        superToolTip85.Items.Add(toolTipItem85)
        superToolTip85.MaxWidth = 210
        Me.PrintPreviewBarItem81.SuperTip = superToolTip85
        '
        'PrintPreviewBarItem82
        '
        Me.PrintPreviewBarItem82.Caption = "MHT File"
        Me.PrintPreviewBarItem82.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportMht
        Me.PrintPreviewBarItem82.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem82.Description = "Single File Web Page"
        Me.PrintPreviewBarItem82.Enabled = False
        Me.PrintPreviewBarItem82.Id = 102
        Me.PrintPreviewBarItem82.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportMht
        Me.PrintPreviewBarItem82.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportMhtLarge
        Me.PrintPreviewBarItem82.Name = "PrintPreviewBarItem82"
        superToolTip86.FixedTooltipWidth = True
        toolTipTitleItem86.Text = "Export to MHT"
        toolTipItem86.LeftIndent = 6
        toolTipItem86.Text = "Export the document to MHT and save it to the file on a disk."
        superToolTip86.Items.Add(toolTipTitleItem86)
        superToolTip86.Items.Add(toolTipItem86)
        superToolTip86.MaxWidth = 210
        Me.PrintPreviewBarItem82.SuperTip = superToolTip86
        '
        'PrintPreviewBarItem83
        '
        Me.PrintPreviewBarItem83.Caption = "XLS File"
        Me.PrintPreviewBarItem83.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXls
        Me.PrintPreviewBarItem83.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem83.Description = "Excel 2000-2003 Workbook"
        Me.PrintPreviewBarItem83.Enabled = False
        Me.PrintPreviewBarItem83.Id = 103
        Me.PrintPreviewBarItem83.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportXls
        Me.PrintPreviewBarItem83.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportXlsLarge
        Me.PrintPreviewBarItem83.Name = "PrintPreviewBarItem83"
        superToolTip87.FixedTooltipWidth = True
        toolTipTitleItem87.Text = "Export to XLS"
        toolTipItem87.LeftIndent = 6
        toolTipItem87.Text = "Export the document to XLS and save it to the file on a disk."
        superToolTip87.Items.Add(toolTipTitleItem87)
        superToolTip87.Items.Add(toolTipItem87)
        superToolTip87.MaxWidth = 210
        Me.PrintPreviewBarItem83.SuperTip = superToolTip87
        '
        'PrintPreviewBarItem84
        '
        Me.PrintPreviewBarItem84.Caption = "XLSX File"
        Me.PrintPreviewBarItem84.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXlsx
        Me.PrintPreviewBarItem84.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem84.Description = "Excel 2007 Workbook"
        Me.PrintPreviewBarItem84.Enabled = False
        Me.PrintPreviewBarItem84.Id = 104
        Me.PrintPreviewBarItem84.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportXlsx
        Me.PrintPreviewBarItem84.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportXlsxLarge
        Me.PrintPreviewBarItem84.Name = "PrintPreviewBarItem84"
        superToolTip88.FixedTooltipWidth = True
        toolTipTitleItem88.Text = "Export to XLSX"
        toolTipItem88.LeftIndent = 6
        toolTipItem88.Text = "Export the document to XLSX and save it to the file on a disk."
        superToolTip88.Items.Add(toolTipTitleItem88)
        superToolTip88.Items.Add(toolTipItem88)
        superToolTip88.MaxWidth = 210
        Me.PrintPreviewBarItem84.SuperTip = superToolTip88
        '
        'PrintPreviewBarItem85
        '
        Me.PrintPreviewBarItem85.Caption = "RTF File"
        Me.PrintPreviewBarItem85.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportRtf
        Me.PrintPreviewBarItem85.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem85.Description = "Rich Text Format"
        Me.PrintPreviewBarItem85.Enabled = False
        Me.PrintPreviewBarItem85.Id = 105
        Me.PrintPreviewBarItem85.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportRtf
        Me.PrintPreviewBarItem85.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportRtfLarge
        Me.PrintPreviewBarItem85.Name = "PrintPreviewBarItem85"
        superToolTip89.FixedTooltipWidth = True
        toolTipTitleItem89.Text = "Export to RTF"
        toolTipItem89.LeftIndent = 6
        toolTipItem89.Text = "Export the document to RTF and save it to the file on a disk."
        superToolTip89.Items.Add(toolTipTitleItem89)
        superToolTip89.Items.Add(toolTipItem89)
        superToolTip89.MaxWidth = 210
        Me.PrintPreviewBarItem85.SuperTip = superToolTip89
        '
        'PrintPreviewBarItem86
        '
        Me.PrintPreviewBarItem86.Caption = "Image File"
        Me.PrintPreviewBarItem86.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportGraphic
        Me.PrintPreviewBarItem86.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem86.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        Me.PrintPreviewBarItem86.Enabled = False
        Me.PrintPreviewBarItem86.Id = 106
        Me.PrintPreviewBarItem86.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportGraphic
        Me.PrintPreviewBarItem86.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ExportGraphicLarge
        Me.PrintPreviewBarItem86.Name = "PrintPreviewBarItem86"
        superToolTip90.FixedTooltipWidth = True
        toolTipTitleItem90.Text = "Export to Image"
        toolTipItem90.LeftIndent = 6
        toolTipItem90.Text = "Export the document to Image and save it to the file on a disk."
        superToolTip90.Items.Add(toolTipTitleItem90)
        superToolTip90.Items.Add(toolTipItem90)
        superToolTip90.MaxWidth = 210
        Me.PrintPreviewBarItem86.SuperTip = superToolTip90
        '
        'PrintPreviewBarItem87
        '
        Me.PrintPreviewBarItem87.Caption = "Open"
        Me.PrintPreviewBarItem87.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Open
        Me.PrintPreviewBarItem87.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem87.Enabled = False
        Me.PrintPreviewBarItem87.Id = 107
        Me.PrintPreviewBarItem87.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_Open
        Me.PrintPreviewBarItem87.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_OpenLarge
        Me.PrintPreviewBarItem87.Name = "PrintPreviewBarItem87"
        superToolTip91.FixedTooltipWidth = True
        toolTipTitleItem91.Text = "Open (Ctrl + O)"
        toolTipItem91.LeftIndent = 6
        toolTipItem91.Text = "Open a document."
        superToolTip91.Items.Add(toolTipTitleItem91)
        superToolTip91.Items.Add(toolTipItem91)
        superToolTip91.MaxWidth = 210
        Me.PrintPreviewBarItem87.SuperTip = superToolTip91
        '
        'PrintPreviewBarItem88
        '
        Me.PrintPreviewBarItem88.Caption = "Save"
        Me.PrintPreviewBarItem88.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Save
        Me.PrintPreviewBarItem88.ContextSpecifier = Me.PrintRibbonController2
        Me.PrintPreviewBarItem88.Enabled = False
        Me.PrintPreviewBarItem88.Id = 108
        Me.PrintPreviewBarItem88.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_Save
        Me.PrintPreviewBarItem88.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_SaveLarge
        Me.PrintPreviewBarItem88.Name = "PrintPreviewBarItem88"
        superToolTip92.FixedTooltipWidth = True
        toolTipTitleItem92.Text = "Save (Ctrl + S)"
        toolTipItem92.LeftIndent = 6
        toolTipItem92.Text = "Save the document."
        superToolTip92.Items.Add(toolTipTitleItem92)
        superToolTip92.Items.Add(toolTipItem92)
        superToolTip92.MaxWidth = 210
        Me.PrintPreviewBarItem88.SuperTip = superToolTip92
        '
        'mnu_ClosePreview
        '
        Me.mnu_ClosePreview.Caption = "Close Preview"
        Me.mnu_ClosePreview.Id = 114
        Me.mnu_ClosePreview.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ClosePreview
        Me.mnu_ClosePreview.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_ClosePreviewLarge
        Me.mnu_ClosePreview.LargeWidth = 50
        Me.mnu_ClosePreview.Name = "mnu_ClosePreview"
        '
        'mnu_home
        '
        Me.mnu_home.Enabled = False
        Me.mnu_home.Id = 115
        Me.mnu_home.Name = "mnu_home"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Enabled = False
        Me.BarButtonItem3.Id = 116
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'mnu_Paramteres2
        '
        Me.mnu_Paramteres2.Caption = "Report Criteria"
        Me.mnu_Paramteres2.Id = 117
        Me.mnu_Paramteres2.ImageOptions.Image = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_Parameters1
        Me.mnu_Paramteres2.ImageOptions.LargeImage = DevExpress.XtraPrinting.Preview.PrintRibbonControllerResources.RibbonPrintPreview_Parameters1
        Me.mnu_Paramteres2.LargeWidth = 50
        Me.mnu_Paramteres2.Name = "mnu_Paramteres2"
        '
        'mnu_Parameters
        '
        Me.mnu_Parameters.Caption = "Report Criteria"
        Me.mnu_Parameters.Enabled = False
    End Sub

End Class
