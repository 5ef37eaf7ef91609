Partial Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportDesigner))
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
        'XrDesignBarButtonGroup2
        Me.XrDesignBarButtonGroup2.Id = 61
        Me.XrDesignBarButtonGroup2.ItemLinks.Add(Me.CommandBarItem24)
        Me.XrDesignBarButtonGroup2.ItemLinks.Add(Me.CommandBarItem25)
        Me.XrDesignBarButtonGroup2.ItemLinks.Add(Me.CommandBarItem26)
        Me.XrDesignBarButtonGroup2.Name = "XrDesignBarButtonGroup2"
        'XrDesignBarButtonGroup3
        Me.XrDesignBarButtonGroup3.Id = 62
        Me.XrDesignBarButtonGroup3.ItemLinks.Add(Me.CommandBarItem27)
        Me.XrDesignBarButtonGroup3.ItemLinks.Add(Me.CommandBarItem28)
        Me.XrDesignBarButtonGroup3.ItemLinks.Add(Me.CommandBarItem29)
        Me.XrDesignBarButtonGroup3.ItemLinks.Add(Me.CommandBarItem30)
        Me.XrDesignBarButtonGroup3.Name = "XrDesignBarButtonGroup3"
        'XrDesignBarButtonGroup4
        Me.XrDesignBarButtonGroup4.Id = 63
        Me.XrDesignBarButtonGroup4.ItemLinks.Add(Me.CommandBarItem1)
        Me.XrDesignBarButtonGroup4.ItemLinks.Add(Me.CommandBarItem2)
        Me.XrDesignBarButtonGroup4.ItemLinks.Add(Me.CommandBarItem3)
        Me.XrDesignBarButtonGroup4.ItemLinks.Add(Me.CommandBarItem4)
        Me.XrDesignBarButtonGroup4.Name = "XrDesignBarButtonGroup4"
        'XrDesignBarButtonGroup5
        Me.XrDesignBarButtonGroup5.Id = 64
        Me.XrDesignBarButtonGroup5.ItemLinks.Add(Me.CommandBarItem5)
        Me.XrDesignBarButtonGroup5.ItemLinks.Add(Me.CommandBarItem6)
        Me.XrDesignBarButtonGroup5.ItemLinks.Add(Me.CommandBarItem7)
        Me.XrDesignBarButtonGroup5.Name = "XrDesignBarButtonGroup5"
        'XrDesignBarButtonGroup6
        Me.XrDesignBarButtonGroup6.Id = 65
        Me.XrDesignBarButtonGroup6.ItemLinks.Add(Me.CommandBarItem9)
        Me.XrDesignBarButtonGroup6.ItemLinks.Add(Me.CommandBarItem8)
        Me.XrDesignBarButtonGroup6.ItemLinks.Add(Me.CommandBarItem10)
        Me.XrDesignBarButtonGroup6.ItemLinks.Add(Me.CommandBarItem11)
        Me.XrDesignBarButtonGroup6.Name = "XrDesignBarButtonGroup6"
        'XrDesignBarButtonGroup7
        Me.XrDesignBarButtonGroup7.Id = 66
        Me.XrDesignBarButtonGroup7.ItemLinks.Add(Me.CommandBarItem12)
        Me.XrDesignBarButtonGroup7.ItemLinks.Add(Me.CommandBarItem13)
        Me.XrDesignBarButtonGroup7.ItemLinks.Add(Me.CommandBarItem14)
        Me.XrDesignBarButtonGroup7.ItemLinks.Add(Me.CommandBarItem15)
        Me.XrDesignBarButtonGroup7.Name = "XrDesignBarButtonGroup7"
        'XrDesignBarButtonGroup8
        Me.XrDesignBarButtonGroup8.Id = 67
        Me.XrDesignBarButtonGroup8.ItemLinks.Add(Me.CommandBarItem16)
        Me.XrDesignBarButtonGroup8.ItemLinks.Add(Me.CommandBarItem17)
        Me.XrDesignBarButtonGroup8.ItemLinks.Add(Me.CommandBarItem18)
        Me.XrDesignBarButtonGroup8.ItemLinks.Add(Me.CommandBarItem19)
        Me.XrDesignBarButtonGroup8.Name = "XrDesignBarButtonGroup8"
        'XrDesignBarButtonGroup9
        Me.XrDesignBarButtonGroup9.Id = 68
        Me.XrDesignBarButtonGroup9.ItemLinks.Add(Me.CommandBarItem20)
        Me.XrDesignBarButtonGroup9.ItemLinks.Add(Me.CommandBarItem21)
        Me.XrDesignBarButtonGroup9.ItemLinks.Add(Me.CommandBarItem22)
        Me.XrDesignBarButtonGroup9.ItemLinks.Add(Me.CommandBarItem23)
        Me.XrDesignBarButtonGroup9.Name = "XrDesignBarButtonGroup9"
        'PrintPreviewBarItem1
        Me.PrintPreviewBarItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem1.Caption = "Bookmarks"
        Me.PrintPreviewBarItem1.Command = DevExpress.XtraPrinting.PrintingSystemCommand.DocumentMap
        Me.PrintPreviewBarItem1.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem1.Enabled = False
        Me.PrintPreviewBarItem1.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_DocumentMap
        Me.PrintPreviewBarItem1.Id = 69
        Me.PrintPreviewBarItem1.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_DocumentMapLarge
        Me.PrintPreviewBarItem1.Name = "PrintPreviewBarItem1"
        Me.PrintPreviewBarItem1.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip1.FixedTooltipWidth = True
        ToolTipTitleItem1.Text = "Document Map"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Open the Document Map, which allows you to navigate through a structural view of " & _
            "the document."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.MaxWidth = 210
        Me.PrintPreviewBarItem1.SuperTip = SuperToolTip1
        'PrintPreviewBarItem3
        Me.PrintPreviewBarItem3.Caption = "Find"
        Me.PrintPreviewBarItem3.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Find
        Me.PrintPreviewBarItem3.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem3.Enabled = False
        Me.PrintPreviewBarItem3.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Find
        Me.PrintPreviewBarItem3.Id = 71
        Me.PrintPreviewBarItem3.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_FindLarge
        Me.PrintPreviewBarItem3.Name = "PrintPreviewBarItem3"
        Me.PrintPreviewBarItem3.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip2.FixedTooltipWidth = True
        ToolTipTitleItem2.Text = "Find"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Show the Find dialog to find text in the document."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.MaxWidth = 210
        Me.PrintPreviewBarItem3.SuperTip = SuperToolTip2
        'PrintPreviewBarItem5
        Me.PrintPreviewBarItem5.Caption = "Print"
        Me.PrintPreviewBarItem5.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Print
        Me.PrintPreviewBarItem5.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem5.Enabled = False
        Me.PrintPreviewBarItem5.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Print
        Me.PrintPreviewBarItem5.Id = 73
        Me.PrintPreviewBarItem5.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_PrintLarge
        Me.PrintPreviewBarItem5.LargeWidth = 65
        Me.PrintPreviewBarItem5.Name = "PrintPreviewBarItem5"
        SuperToolTip3.FixedTooltipWidth = True
        ToolTipTitleItem3.Text = "Print (Ctrl+P)"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Select a printer, number of copies and other printing options before printing."
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.MaxWidth = 210
        Me.PrintPreviewBarItem5.SuperTip = SuperToolTip3
        'PrintPreviewBarItem6
        Me.PrintPreviewBarItem6.Caption = "Quick Print"
        Me.PrintPreviewBarItem6.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PrintDirect
        Me.PrintPreviewBarItem6.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem6.Enabled = False
        Me.PrintPreviewBarItem6.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_PrintDirect
        Me.PrintPreviewBarItem6.Id = 74
        Me.PrintPreviewBarItem6.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_PrintDirectLarge
        Me.PrintPreviewBarItem6.LargeWidth = 65
        Me.PrintPreviewBarItem6.Name = "PrintPreviewBarItem6"
        SuperToolTip4.FixedTooltipWidth = True
        ToolTipTitleItem4.Text = "Quick Print"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Send the document directly to the default printer without making changes."
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.MaxWidth = 210
        Me.PrintPreviewBarItem6.SuperTip = SuperToolTip4
        'PrintPreviewBarItem7
        Me.PrintPreviewBarItem7.Caption = "Custom Margins..."
        Me.PrintPreviewBarItem7.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageSetup
        Me.PrintPreviewBarItem7.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem7.Enabled = False
        Me.PrintPreviewBarItem7.Id = 75
        Me.PrintPreviewBarItem7.Name = "PrintPreviewBarItem7"
        SuperToolTip5.FixedTooltipWidth = True
        ToolTipTitleItem5.Text = "Page Setup"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Show the Page Setup dialog."
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.MaxWidth = 210
        Me.PrintPreviewBarItem7.SuperTip = SuperToolTip5
        'PrintPreviewBarItem8
        Me.PrintPreviewBarItem8.Caption = "Header Footer"
        Me.PrintPreviewBarItem8.Command = DevExpress.XtraPrinting.PrintingSystemCommand.EditPageHF
        Me.PrintPreviewBarItem8.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem8.Enabled = False
        Me.PrintPreviewBarItem8.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_EditPageHF
        Me.PrintPreviewBarItem8.Id = 76
        Me.PrintPreviewBarItem8.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_EditPageHFLarge
        Me.PrintPreviewBarItem8.Name = "PrintPreviewBarItem8"
        SuperToolTip6.FixedTooltipWidth = True
        ToolTipTitleItem6.Text = "Header and Footer"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Edit the header and footer of the document."
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.MaxWidth = 210
        Me.PrintPreviewBarItem8.SuperTip = SuperToolTip6
        'PrintPreviewBarItem9
        Me.PrintPreviewBarItem9.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem9.Caption = "Scale"
        Me.PrintPreviewBarItem9.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Scale
        Me.PrintPreviewBarItem9.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem9.Enabled = False
        Me.PrintPreviewBarItem9.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Scale
        Me.PrintPreviewBarItem9.Id = 77
        Me.PrintPreviewBarItem9.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ScaleLarge
        Me.PrintPreviewBarItem9.Name = "PrintPreviewBarItem9"
        SuperToolTip7.FixedTooltipWidth = True
        ToolTipTitleItem7.Text = "Scale"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Stretch or shrink the printed output to a percentage of its actual size."
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.MaxWidth = 210
        Me.PrintPreviewBarItem9.SuperTip = SuperToolTip7
        'PrintPreviewBarItem10
        Me.PrintPreviewBarItem10.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem10.Caption = "Pointer"
        Me.PrintPreviewBarItem10.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Pointer
        Me.PrintPreviewBarItem10.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem10.Enabled = False
        Me.PrintPreviewBarItem10.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Pointer
        Me.PrintPreviewBarItem10.GroupIndex = 1
        Me.PrintPreviewBarItem10.Id = 78
        Me.PrintPreviewBarItem10.Name = "PrintPreviewBarItem10"
        Me.PrintPreviewBarItem10.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip8.FixedTooltipWidth = True
        ToolTipTitleItem8.Text = "Mouse Pointer"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Show the mouse pointer."
        SuperToolTip8.Items.Add(ToolTipTitleItem8)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.MaxWidth = 210
        Me.PrintPreviewBarItem10.SuperTip = SuperToolTip8
        'PrintPreviewBarItem11
        Me.PrintPreviewBarItem11.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem11.Caption = "Hand Tool"
        Me.PrintPreviewBarItem11.Command = DevExpress.XtraPrinting.PrintingSystemCommand.HandTool
        Me.PrintPreviewBarItem11.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem11.Enabled = False
        Me.PrintPreviewBarItem11.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_HandTool
        Me.PrintPreviewBarItem11.GroupIndex = 1
        Me.PrintPreviewBarItem11.Id = 79
        Me.PrintPreviewBarItem11.Name = "PrintPreviewBarItem11"
        Me.PrintPreviewBarItem11.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip9.FixedTooltipWidth = True
        ToolTipTitleItem9.Text = "Hand Tool"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Invoke the Hand tool to manually scroll through pages."
        SuperToolTip9.Items.Add(ToolTipTitleItem9)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.MaxWidth = 210
        Me.PrintPreviewBarItem11.SuperTip = SuperToolTip9
        'PrintPreviewBarItem12
        Me.PrintPreviewBarItem12.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem12.Caption = "Magnifier"
        Me.PrintPreviewBarItem12.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Magnifier
        Me.PrintPreviewBarItem12.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem12.Enabled = False
        Me.PrintPreviewBarItem12.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Magnifier
        Me.PrintPreviewBarItem12.GroupIndex = 1
        Me.PrintPreviewBarItem12.Id = 80
        Me.PrintPreviewBarItem12.Name = "PrintPreviewBarItem12"
        Me.PrintPreviewBarItem12.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip10.FixedTooltipWidth = True
        ToolTipTitleItem10.Text = "Magnifier"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Invoke the Magnifier tool." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Clicking once on a document zooms it" & _
            " so that a single page becomes entirely visible, while clicking another time zoo" & _
            "ms it to 100% of the normal size."
        SuperToolTip10.Items.Add(ToolTipTitleItem10)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.MaxWidth = 210
        Me.PrintPreviewBarItem12.SuperTip = SuperToolTip10
        'PrintPreviewBarItem13
        Me.PrintPreviewBarItem13.Caption = "Zoom Out"
        Me.PrintPreviewBarItem13.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ZoomOut
        Me.PrintPreviewBarItem13.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem13.Enabled = False
        Me.PrintPreviewBarItem13.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ZoomOut
        Me.PrintPreviewBarItem13.Id = 81
        Me.PrintPreviewBarItem13.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ZoomOutLarge
        Me.PrintPreviewBarItem13.Name = "PrintPreviewBarItem13"
        Me.PrintPreviewBarItem13.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip11.FixedTooltipWidth = True
        ToolTipTitleItem11.Text = "Zoom Out"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Zoom out to see more of the page at a reduced size."
        SuperToolTip11.Items.Add(ToolTipTitleItem11)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.MaxWidth = 210
        Me.PrintPreviewBarItem13.SuperTip = SuperToolTip11
        'PrintPreviewBarItem14
        Me.PrintPreviewBarItem14.Caption = "Zoom In"
        Me.PrintPreviewBarItem14.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ZoomIn
        Me.PrintPreviewBarItem14.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem14.Enabled = False
        Me.PrintPreviewBarItem14.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ZoomIn
        Me.PrintPreviewBarItem14.Id = 82
        Me.PrintPreviewBarItem14.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ZoomInLarge
        Me.PrintPreviewBarItem14.Name = "PrintPreviewBarItem14"
        Me.PrintPreviewBarItem14.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip12.FixedTooltipWidth = True
        ToolTipTitleItem12.Text = "Zoom In"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Zoom in to get a close-up view of the document."
        SuperToolTip12.Items.Add(ToolTipTitleItem12)
        SuperToolTip12.Items.Add(ToolTipItem12)
        SuperToolTip12.MaxWidth = 210
        Me.PrintPreviewBarItem14.SuperTip = SuperToolTip12
        'PrintPreviewBarItem15
        Me.PrintPreviewBarItem15.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem15.Caption = "Zoom"
        Me.PrintPreviewBarItem15.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Zoom
        Me.PrintPreviewBarItem15.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem15.Enabled = False
        Me.PrintPreviewBarItem15.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Zoom
        Me.PrintPreviewBarItem15.Id = 83
        Me.PrintPreviewBarItem15.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ZoomLarge
        Me.PrintPreviewBarItem15.Name = "PrintPreviewBarItem15"
        Me.PrintPreviewBarItem15.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip13.FixedTooltipWidth = True
        ToolTipTitleItem13.Text = "Zoom"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = "Change the zoom level of the document preview."
        SuperToolTip13.Items.Add(ToolTipTitleItem13)
        SuperToolTip13.Items.Add(ToolTipItem13)
        SuperToolTip13.MaxWidth = 210
        Me.PrintPreviewBarItem15.SuperTip = SuperToolTip13
        'PrintPreviewBarItem16
        Me.PrintPreviewBarItem16.Caption = "First Page"
        Me.PrintPreviewBarItem16.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowFirstPage
        Me.PrintPreviewBarItem16.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem16.Enabled = False
        Me.PrintPreviewBarItem16.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowFirstPage
        Me.PrintPreviewBarItem16.Id = 84
        Me.PrintPreviewBarItem16.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowFirstPageLarge
        Me.PrintPreviewBarItem16.Name = "PrintPreviewBarItem16"
        Me.PrintPreviewBarItem16.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip14.FixedTooltipWidth = True
        ToolTipTitleItem14.Text = "First Page (Ctrl+Home)"
        ToolTipItem14.LeftIndent = 6
        ToolTipItem14.Text = "Navigate to the first page of the document."
        SuperToolTip14.Items.Add(ToolTipTitleItem14)
        SuperToolTip14.Items.Add(ToolTipItem14)
        SuperToolTip14.MaxWidth = 210
        Me.PrintPreviewBarItem16.SuperTip = SuperToolTip14
        'PrintPreviewBarItem17
        Me.PrintPreviewBarItem17.Caption = "Previous Page"
        Me.PrintPreviewBarItem17.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowPrevPage
        Me.PrintPreviewBarItem17.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem17.Enabled = False
        Me.PrintPreviewBarItem17.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowPrevPage
        Me.PrintPreviewBarItem17.Id = 85
        Me.PrintPreviewBarItem17.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowPrevPageLarge
        Me.PrintPreviewBarItem17.Name = "PrintPreviewBarItem17"
        Me.PrintPreviewBarItem17.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip15.FixedTooltipWidth = True
        ToolTipTitleItem15.Text = "Previous Page (PageUp)"
        ToolTipItem15.LeftIndent = 6
        ToolTipItem15.Text = "Navigate to the previous page of the document."
        SuperToolTip15.Items.Add(ToolTipTitleItem15)
        SuperToolTip15.Items.Add(ToolTipItem15)
        SuperToolTip15.MaxWidth = 210
        Me.PrintPreviewBarItem17.SuperTip = SuperToolTip15
        'PrintPreviewBarItem18
        Me.PrintPreviewBarItem18.Caption = "Next  Page "
        Me.PrintPreviewBarItem18.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowNextPage
        Me.PrintPreviewBarItem18.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem18.Enabled = False
        Me.PrintPreviewBarItem18.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowNextPage
        Me.PrintPreviewBarItem18.Id = 86
        Me.PrintPreviewBarItem18.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowNextPageLarge
        Me.PrintPreviewBarItem18.Name = "PrintPreviewBarItem18"
        Me.PrintPreviewBarItem18.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip16.FixedTooltipWidth = True
        ToolTipTitleItem16.Text = "Next Page (PageDown)"
        ToolTipItem16.LeftIndent = 6
        ToolTipItem16.Text = "Navigate to the next page of the document."
        SuperToolTip16.Items.Add(ToolTipTitleItem16)
        SuperToolTip16.Items.Add(ToolTipItem16)
        SuperToolTip16.MaxWidth = 210
        Me.PrintPreviewBarItem18.SuperTip = SuperToolTip16
        'PrintPreviewBarItem19
        Me.PrintPreviewBarItem19.Caption = "Last  Page "
        Me.PrintPreviewBarItem19.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowLastPage
        Me.PrintPreviewBarItem19.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem19.Enabled = False
        Me.PrintPreviewBarItem19.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowLastPage
        Me.PrintPreviewBarItem19.Id = 87
        Me.PrintPreviewBarItem19.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_ShowLastPageLarge
        Me.PrintPreviewBarItem19.Name = "PrintPreviewBarItem19"
        Me.PrintPreviewBarItem19.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip17.FixedTooltipWidth = True
        ToolTipTitleItem17.Text = "Last Page (Ctrl+End)"
        ToolTipItem17.LeftIndent = 6
        ToolTipItem17.Text = "Navigate to the last page of the document."
        SuperToolTip17.Items.Add(ToolTipTitleItem17)
        SuperToolTip17.Items.Add(ToolTipItem17)
        SuperToolTip17.MaxWidth = 210
        Me.PrintPreviewBarItem19.SuperTip = SuperToolTip17
        'PrintPreviewBarItem20
        Me.PrintPreviewBarItem20.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem20.Caption = "Many Pages"
        Me.PrintPreviewBarItem20.Command = DevExpress.XtraPrinting.PrintingSystemCommand.MultiplePages
        Me.PrintPreviewBarItem20.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem20.Enabled = False
        Me.PrintPreviewBarItem20.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_MultiplePages
        Me.PrintPreviewBarItem20.Id = 88
        Me.PrintPreviewBarItem20.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_MultiplePagesLarge
        Me.PrintPreviewBarItem20.Name = "PrintPreviewBarItem20"
        SuperToolTip18.FixedTooltipWidth = True
        ToolTipTitleItem18.Text = "View Many Pages"
        ToolTipItem18.LeftIndent = 6
        ToolTipItem18.Text = "Choose the page layout to arrange the document pages in preview."
        SuperToolTip18.Items.Add(ToolTipTitleItem18)
        SuperToolTip18.Items.Add(ToolTipItem18)
        SuperToolTip18.MaxWidth = 210
        Me.PrintPreviewBarItem20.SuperTip = SuperToolTip18
        'PrintPreviewBarItem21
        Me.PrintPreviewBarItem21.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem21.Caption = "Page Color"
        Me.PrintPreviewBarItem21.Command = DevExpress.XtraPrinting.PrintingSystemCommand.FillBackground
        Me.PrintPreviewBarItem21.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem21.Enabled = False
        Me.PrintPreviewBarItem21.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_FillBackground
        Me.PrintPreviewBarItem21.Id = 89
        Me.PrintPreviewBarItem21.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_FillBackgroundLarge
        Me.PrintPreviewBarItem21.Name = "PrintPreviewBarItem21"
        Me.PrintPreviewBarItem21.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip19.FixedTooltipWidth = True
        ToolTipTitleItem19.Text = "Background Color"
        ToolTipItem19.LeftIndent = 6
        ToolTipItem19.Text = "Choose a color for the background of the document pages."
        SuperToolTip19.Items.Add(ToolTipTitleItem19)
        SuperToolTip19.Items.Add(ToolTipItem19)
        SuperToolTip19.MaxWidth = 210
        Me.PrintPreviewBarItem21.SuperTip = SuperToolTip19
        'PrintPreviewBarItem22
        Me.PrintPreviewBarItem22.Caption = "Watermark"
        Me.PrintPreviewBarItem22.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Watermark
        Me.PrintPreviewBarItem22.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem22.Enabled = False
        Me.PrintPreviewBarItem22.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_Watermark
        Me.PrintPreviewBarItem22.Id = 90
        Me.PrintPreviewBarItem22.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_WatermarkLarge
        Me.PrintPreviewBarItem22.Name = "PrintPreviewBarItem22"
        Me.PrintPreviewBarItem22.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        SuperToolTip20.FixedTooltipWidth = True
        ToolTipTitleItem20.Text = "Watermark"
        ToolTipItem20.LeftIndent = 6
        ToolTipItem20.Text = "Insert ghosted text or image behind the content of a page." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This is often used to indicate that " & _
            "a document is to be treated specially."
        SuperToolTip20.Items.Add(ToolTipTitleItem20)
        SuperToolTip20.Items.Add(ToolTipItem20)
        SuperToolTip20.MaxWidth = 210
        Me.PrintPreviewBarItem22.SuperTip = SuperToolTip20
        'PrintPreviewBarItem23
        Me.PrintPreviewBarItem23.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem23.Caption = "Export To"
        Me.PrintPreviewBarItem23.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportFile
        Me.PrintPreviewBarItem23.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem23.Enabled = False
        Me.PrintPreviewBarItem23.Glyph = CType(resources.GetObject("PrintPreviewBarItem23.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem23.Id = 91
        Me.PrintPreviewBarItem23.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem23.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem23.LargeWidth = 50
        Me.PrintPreviewBarItem23.Name = "PrintPreviewBarItem23"
        SuperToolTip21.FixedTooltipWidth = True
        ToolTipTitleItem21.Text = "Export To..."
        ToolTipItem21.LeftIndent = 6
        ToolTipItem21.Text = "Export the current document in one of the available formats, and save it to the " & _
            "file on a disk."
        SuperToolTip21.Items.Add(ToolTipTitleItem21)
        SuperToolTip21.Items.Add(ToolTipItem21)
        SuperToolTip21.MaxWidth = 210
        Me.PrintPreviewBarItem23.SuperTip = SuperToolTip21
        'PrintPreviewBarItem24
        Me.PrintPreviewBarItem24.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem24.Caption = "E-Mail As"
        Me.PrintPreviewBarItem24.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendFile
        Me.PrintPreviewBarItem24.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem24.Enabled = False
        Me.PrintPreviewBarItem24.Glyph = CType(resources.GetObject("PrintPreviewBarItem24.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem24.Id = 92
        Me.PrintPreviewBarItem24.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem24.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem24.LargeWidth = 50
        Me.PrintPreviewBarItem24.Name = "PrintPreviewBarItem24"
        SuperToolTip22.FixedTooltipWidth = True
        ToolTipTitleItem22.Text = "E-Mail As..."
        ToolTipItem22.LeftIndent = 6
        ToolTipItem22.Text = "Export the current document in one of the available formats, and attach it to the" & _
            " e-mail."
        SuperToolTip22.Items.Add(ToolTipTitleItem22)
        SuperToolTip22.Items.Add(ToolTipItem22)
        SuperToolTip22.MaxWidth = 210
        Me.PrintPreviewBarItem24.SuperTip = SuperToolTip22
        'PrintPreviewBarItem26
        Me.PrintPreviewBarItem26.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem26.Caption = "Orientation"
        Me.PrintPreviewBarItem26.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageOrientation
        Me.PrintPreviewBarItem26.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem26.Enabled = False
        Me.PrintPreviewBarItem26.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_PageOrientation
        Me.PrintPreviewBarItem26.Id = 94
        Me.PrintPreviewBarItem26.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_PageOrientationLarge
        Me.PrintPreviewBarItem26.Name = "PrintPreviewBarItem26"
        SuperToolTip23.FixedTooltipWidth = True
        ToolTipTitleItem23.Text = "Page Orientation"
        ToolTipItem23.LeftIndent = 6
        ToolTipItem23.Text = "Switch the pages between portrait and landscape layouts."
        SuperToolTip23.Items.Add(ToolTipTitleItem23)
        SuperToolTip23.Items.Add(ToolTipItem23)
        SuperToolTip23.MaxWidth = 210
        Me.PrintPreviewBarItem26.SuperTip = SuperToolTip23
        'PrintPreviewBarItem27
        Me.PrintPreviewBarItem27.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem27.Caption = "Size"
        Me.PrintPreviewBarItem27.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PaperSize
        Me.PrintPreviewBarItem27.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem27.Enabled = False
        Me.PrintPreviewBarItem27.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_PaperSize
        Me.PrintPreviewBarItem27.Id = 95
        Me.PrintPreviewBarItem27.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_PaperSizeLarge
        Me.PrintPreviewBarItem27.Name = "PrintPreviewBarItem27"
        SuperToolTip24.FixedTooltipWidth = True
        ToolTipTitleItem24.Text = "Page Size"
        ToolTipItem24.LeftIndent = 6
        ToolTipItem24.Text = "Choose the paper size of the document."
        SuperToolTip24.Items.Add(ToolTipTitleItem24)
        SuperToolTip24.Items.Add(ToolTipItem24)
        SuperToolTip24.MaxWidth = 210
        Me.PrintPreviewBarItem27.SuperTip = SuperToolTip24
        'PrintPreviewBarItem28
        Me.PrintPreviewBarItem28.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem28.Caption = "Margins"
        Me.PrintPreviewBarItem28.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageMargins
        Me.PrintPreviewBarItem28.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem28.Enabled = False
        Me.PrintPreviewBarItem28.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_PageMargins
        Me.PrintPreviewBarItem28.Id = 96
        Me.PrintPreviewBarItem28.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_PageMarginsLarge
        Me.PrintPreviewBarItem28.Name = "PrintPreviewBarItem28"
        SuperToolTip25.FixedTooltipWidth = True
        ToolTipTitleItem25.Text = "Page Margins"
        ToolTipItem25.LeftIndent = 6
        ToolTipItem25.Text = "Select the margin sizes for the entire document." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To apply specific margin sizes to th" & _
            "e document, click Custom Margins."
        SuperToolTip25.Items.Add(ToolTipTitleItem25)
        SuperToolTip25.Items.Add(ToolTipItem25)
        SuperToolTip25.MaxWidth = 210
        Me.PrintPreviewBarItem28.SuperTip = SuperToolTip25
        'PrintPreviewBarItem29
        Me.PrintPreviewBarItem29.Caption = "PDF File"
        Me.PrintPreviewBarItem29.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendPdf
        Me.PrintPreviewBarItem29.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem29.Description = "Adobe Portable Document Format"
        Me.PrintPreviewBarItem29.Enabled = False
        Me.PrintPreviewBarItem29.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendPdf
        Me.PrintPreviewBarItem29.Id = 97
        Me.PrintPreviewBarItem29.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendPdfLarge
        Me.PrintPreviewBarItem29.Name = "PrintPreviewBarItem29"
        SuperToolTip26.FixedTooltipWidth = True
        ToolTipTitleItem26.Text = "E-Mail As PDF"
        ToolTipItem26.LeftIndent = 6
        ToolTipItem26.Text = "Export the document to PDF and attach it to the e-mail."
        SuperToolTip26.Items.Add(ToolTipTitleItem26)
        SuperToolTip26.Items.Add(ToolTipItem26)
        SuperToolTip26.MaxWidth = 210
        Me.PrintPreviewBarItem29.SuperTip = SuperToolTip26
        'PrintPreviewBarItem30
        Me.PrintPreviewBarItem30.Caption = "Text File"
        Me.PrintPreviewBarItem30.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendTxt
        Me.PrintPreviewBarItem30.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem30.Description = "Plain Text"
        Me.PrintPreviewBarItem30.Enabled = False
        Me.PrintPreviewBarItem30.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendTxt
        Me.PrintPreviewBarItem30.Id = 98
        Me.PrintPreviewBarItem30.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendTxtLarge
        Me.PrintPreviewBarItem30.Name = "PrintPreviewBarItem30"
        SuperToolTip27.FixedTooltipWidth = True
        ToolTipTitleItem27.Text = "E-Mail As Text"
        ToolTipItem27.LeftIndent = 6
        ToolTipItem27.Text = "Export the document to Text and attach it to the e-mail."
        SuperToolTip27.Items.Add(ToolTipTitleItem27)
        SuperToolTip27.Items.Add(ToolTipItem27)
        SuperToolTip27.MaxWidth = 210
        Me.PrintPreviewBarItem30.SuperTip = SuperToolTip27
        'PrintPreviewBarItem31
        Me.PrintPreviewBarItem31.Caption = "CSV File"
        Me.PrintPreviewBarItem31.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendCsv
        Me.PrintPreviewBarItem31.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem31.Description = "Comma-Separated Values Text"
        Me.PrintPreviewBarItem31.Enabled = False
        Me.PrintPreviewBarItem31.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendCsv
        Me.PrintPreviewBarItem31.Id = 99
        Me.PrintPreviewBarItem31.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendCsvLarge
        Me.PrintPreviewBarItem31.Name = "PrintPreviewBarItem31"
        SuperToolTip28.FixedTooltipWidth = True
        ToolTipTitleItem28.Text = "E-Mail As CSV"
        ToolTipItem28.LeftIndent = 6
        ToolTipItem28.Text = "Export the document to CSV and attach it to the e-mail."
        SuperToolTip28.Items.Add(ToolTipTitleItem28)
        SuperToolTip28.Items.Add(ToolTipItem28)
        SuperToolTip28.MaxWidth = 210
        Me.PrintPreviewBarItem31.SuperTip = SuperToolTip28
        'PrintPreviewBarItem32
        Me.PrintPreviewBarItem32.Caption = "MHT File"
        Me.PrintPreviewBarItem32.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendMht
        Me.PrintPreviewBarItem32.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem32.Description = "Single File Web Page"
        Me.PrintPreviewBarItem32.Enabled = False
        Me.PrintPreviewBarItem32.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendMht
        Me.PrintPreviewBarItem32.Id = 100
        Me.PrintPreviewBarItem32.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendMhtLarge
        Me.PrintPreviewBarItem32.Name = "PrintPreviewBarItem32"
        SuperToolTip29.FixedTooltipWidth = True
        ToolTipTitleItem29.Text = "E-Mail As MHT"
        ToolTipItem29.LeftIndent = 6
        ToolTipItem29.Text = "Export the document to MHT and attach it to the e-mail."
        SuperToolTip29.Items.Add(ToolTipTitleItem29)
        SuperToolTip29.Items.Add(ToolTipItem29)
        SuperToolTip29.MaxWidth = 210
        Me.PrintPreviewBarItem32.SuperTip = SuperToolTip29
        'PrintPreviewBarItem33
        Me.PrintPreviewBarItem33.Caption = "XLS File"
        Me.PrintPreviewBarItem33.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXls
        Me.PrintPreviewBarItem33.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem33.Description = "Microsoft Excel 2000-2003 Workbook"
        Me.PrintPreviewBarItem33.Enabled = False
        Me.PrintPreviewBarItem33.Glyph = PrintRibbonControllerResources.RibbonPrintPreview_SendXls
        Me.PrintPreviewBarItem33.Id = 101
        Me.PrintPreviewBarItem33.LargeGlyph = PrintRibbonControllerResources.RibbonPrintPreview_SendXlsLarge
        Me.PrintPreviewBarItem33.Name = "PrintPreviewBarItem33"
        SuperToolTip30.FixedTooltipWidth = True
        ToolTipTitleItem30.Text = "E-Mail As XLS"
        ToolTipItem30.LeftIndent = 6
        ToolTipItem30.Text = "Export the document to XLS and attach it to the e-mail."
        SuperToolTip30.Items.Add(ToolTipTitleItem30)
        SuperToolTip30.Items.Add(ToolTipItem30)
        SuperToolTip30.MaxWidth = 210
        Me.PrintPreviewBarItem33.SuperTip = SuperToolTip30
        'PrintPreviewBarItem34
        Me.PrintPreviewBarItem34.Caption = "XLSX File"
        Me.PrintPreviewBarItem34.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXlsx
        Me.PrintPreviewBarItem34.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem34.Description = "Microsoft Excel 2007 Workbook"
        Me.PrintPreviewBarItem34.Enabled = False

    End Sub

End Class
