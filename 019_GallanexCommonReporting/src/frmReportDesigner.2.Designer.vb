Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraReports.Design
Imports DevExpress.XtraBars
Imports DevExpress.XtraReports
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UserDesigner


Partial Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()


        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportDesigner))
        Dim superToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem15 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem16 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem17 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem18 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem19 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem20 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem21 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem22 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip23 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem23 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem23 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip24 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem24 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem24 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip25 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem25 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip26 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem26 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem26 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip27 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem27 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem27 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip28 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem28 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem28 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip29 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem29 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem29 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip30 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem30 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem30 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip31 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem31 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem31 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip32 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem32 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem32 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip33 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem33 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem33 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip34 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem34 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem34 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip35 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem35 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem35 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip36 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem36 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem36 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip37 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem37 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem37 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim superToolTip38 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim toolTipTitleItem38 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim toolTipItem38 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        '
        'superToolTip1
        ' 
        superToolTip1.FixedTooltipWidth = True

        'toolTipTitleItem1
        '
        toolTipTitleItem1.Text = "Make Vertical Spacing Equal"

        'toolTipItem1
        '
        toolTipItem1.LeftIndent = 6
        toolTipItem1.Text = "Make the vertical spacing between the selected controls equal."
        superToolTip1.Items.Add(toolTipTitleItem1)
        superToolTip1.Items.Add(toolTipItem1)
        superToolTip1.MaxWidth = 210
        Me.CommandBarItem16.SuperTip = superToolTip1
        Me.CommandBarItem17.Caption = "Increase Vertical Spacing"
        Me.CommandBarItem17.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceIncrease
        Me.CommandBarItem17.Enabled = False
        Me.CommandBarItem17.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_VertSpaceIncrease, System.Drawing.Image)
        Me.CommandBarItem17.Id = 17
        Me.CommandBarItem17.Name = "CommandBarItem17"
        'superToolTip2
        ' 
        superToolTip2.FixedTooltipWidth = True

        'toolTipTitleItem2
        '
        toolTipTitleItem2.Text = "Increase Vertical Spacing"

        'toolTipItem2
        '
        toolTipItem2.LeftIndent = 6
        toolTipItem2.Text = "Increase the vertical spacing between the selected controls."
        superToolTip2.Items.Add(toolTipTitleItem2)
        superToolTip2.Items.Add(toolTipItem2)
        superToolTip2.MaxWidth = 210
        Me.CommandBarItem17.SuperTip = superToolTip2
        Me.CommandBarItem18.Caption = "Decrease Vertical Spacing"
        Me.CommandBarItem18.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceDecrease
        Me.CommandBarItem18.Enabled = False
        Me.CommandBarItem18.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_VertSpaceDecrease, System.Drawing.Image)
        Me.CommandBarItem18.Id = 18
        Me.CommandBarItem18.Name = "CommandBarItem18"
        'superToolTip3
        ' 
        superToolTip3.FixedTooltipWidth = True

        'toolTipTitleItem3
        '
        toolTipTitleItem3.Text = "Decrease Vertical Spacing"

        'toolTipItem3
        '
        toolTipItem3.LeftIndent = 6
        toolTipItem3.Text = "Decrease the vertical spacing between the selected controls."
        superToolTip3.Items.Add(toolTipTitleItem3)
        superToolTip3.Items.Add(toolTipItem3)
        superToolTip3.MaxWidth = 210
        Me.CommandBarItem18.SuperTip = superToolTip3
        Me.CommandBarItem19.Caption = "Remove Vertical Spacing"
        Me.CommandBarItem19.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceConcatenate
        Me.CommandBarItem19.Enabled = False
        Me.CommandBarItem19.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_VertSpaceConcatenate, System.Drawing.Image)
        Me.CommandBarItem19.Id = 19
        Me.CommandBarItem19.Name = "CommandBarItem19"
        'superToolTip4
        ' 
        superToolTip4.FixedTooltipWidth = True

        'toolTipTitleItem4
        '
        toolTipTitleItem4.Text = "Remove Vertical Spacing"

        'toolTipItem4
        '
        toolTipItem4.LeftIndent = 6
        toolTipItem4.Text = "Remove the vertical spacing between the selected controls."
        superToolTip4.Items.Add(toolTipTitleItem4)
        superToolTip4.Items.Add(toolTipItem4)
        superToolTip4.MaxWidth = 210
        Me.CommandBarItem19.SuperTip = superToolTip4
        Me.CommandBarItem20.Caption = "Center Horizontally"
        Me.CommandBarItem20.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.CenterHorizontally
        Me.CommandBarItem20.Enabled = False
        Me.CommandBarItem20.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_CenterHorizontally, System.Drawing.Image)
        Me.CommandBarItem20.Id = 20
        Me.CommandBarItem20.Name = "CommandBarItem20"
        'superToolTip5
        ' 
        superToolTip5.FixedTooltipWidth = True

        'toolTipTitleItem5
        '
        toolTipTitleItem5.Text = "Center Horizontally"

        'toolTipItem5
        '
        toolTipItem5.LeftIndent = 6
        toolTipItem5.Text = "Horizontally center the selected controls within a band."
        superToolTip5.Items.Add(toolTipTitleItem5)
        superToolTip5.Items.Add(toolTipItem5)
        superToolTip5.MaxWidth = 210
        Me.CommandBarItem20.SuperTip = superToolTip5
        Me.CommandBarItem21.Caption = "Center Vetically"
        Me.CommandBarItem21.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.CenterVertically
        Me.CommandBarItem21.Enabled = False
        Me.CommandBarItem21.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_CenterVertically, System.Drawing.Image)
        Me.CommandBarItem21.Id = 21
        Me.CommandBarItem21.Name = "CommandBarItem21"
        'superToolTip6
        ' 
        superToolTip6.FixedTooltipWidth = True

        'toolTipTitleItem6
        '
        toolTipTitleItem6.Text = "Center Vetically"

        'toolTipItem6
        '
        toolTipItem6.LeftIndent = 6
        toolTipItem6.Text = "Vertically center the selected controls within a band."
        superToolTip6.Items.Add(toolTipTitleItem6)
        superToolTip6.Items.Add(toolTipItem6)
        superToolTip6.MaxWidth = 210
        Me.CommandBarItem21.SuperTip = superToolTip6
        Me.CommandBarItem22.Caption = "Bring to Front"
        Me.CommandBarItem22.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.BringToFront
        Me.CommandBarItem22.Enabled = False
        Me.CommandBarItem22.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_BringToFront, System.Drawing.Image)
        Me.CommandBarItem22.Id = 22
        Me.CommandBarItem22.Name = "CommandBarItem22"
        'superToolTip7
        ' 
        superToolTip7.FixedTooltipWidth = True

        'toolTipTitleItem7
        '
        toolTipTitleItem7.Text = "Bring to Front"

        'toolTipItem7
        '
        toolTipItem7.LeftIndent = 6
        toolTipItem7.Text = "Bring the selected controls to the front."
        superToolTip7.Items.Add(toolTipTitleItem7)
        superToolTip7.Items.Add(toolTipItem7)
        superToolTip7.MaxWidth = 210
        Me.CommandBarItem22.SuperTip = superToolTip7
        Me.CommandBarItem23.Caption = "Send to Back"
        Me.CommandBarItem23.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SendToBack
        Me.CommandBarItem23.Enabled = False
        Me.CommandBarItem23.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_SendToBack, System.Drawing.Image)
        Me.CommandBarItem23.Id = 23
        Me.CommandBarItem23.Name = "CommandBarItem23"
        'superToolTip8
        ' 
        superToolTip8.FixedTooltipWidth = True

        'toolTipTitleItem8
        '
        toolTipTitleItem8.Text = "Send to Back"

        'toolTipItem8
        '
        toolTipItem8.LeftIndent = 6
        toolTipItem8.Text = "Move the selected controls to the back."
        superToolTip8.Items.Add(toolTipTitleItem8)
        superToolTip8.Items.Add(toolTipItem8)
        superToolTip8.MaxWidth = 210
        Me.CommandBarItem23.SuperTip = superToolTip8
        Me.CommandBarItem24.Caption = "Bold"
        Me.CommandBarItem24.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.FontBold
        Me.CommandBarItem24.Enabled = False
        Me.CommandBarItem24.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_FontBold, System.Drawing.Image)
        Me.CommandBarItem24.Id = 24
        Me.CommandBarItem24.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B)
        Me.CommandBarItem24.Name = "CommandBarItem24"
        'superToolTip9
        ' 
        superToolTip9.FixedTooltipWidth = True

        'toolTipTitleItem9
        '
        toolTipTitleItem9.Text = "Bold (Ctrl+B)"

        'toolTipItem9
        '
        toolTipItem9.LeftIndent = 6
        toolTipItem9.Text = "Make the selected text bold."
        superToolTip9.Items.Add(toolTipTitleItem9)
        superToolTip9.Items.Add(toolTipItem9)
        superToolTip9.MaxWidth = 210
        Me.CommandBarItem24.SuperTip = superToolTip9
        Me.CommandBarItem25.Caption = "Italic"
        Me.CommandBarItem25.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.FontItalic
        Me.CommandBarItem25.Enabled = False
        Me.CommandBarItem25.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_FontItalic, System.Drawing.Image)
        Me.CommandBarItem25.Id = 25
        Me.CommandBarItem25.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I)
        Me.CommandBarItem25.Name = "CommandBarItem25"
        'superToolTip10
        ' 
        superToolTip10.FixedTooltipWidth = True

        'toolTipTitleItem10
        '
        toolTipTitleItem10.Text = "Italic (Ctrl+I)"

        'toolTipItem10
        '
        toolTipItem10.LeftIndent = 6
        toolTipItem10.Text = "Italicize the text."
        superToolTip10.Items.Add(toolTipTitleItem10)
        superToolTip10.Items.Add(toolTipItem10)
        superToolTip10.MaxWidth = 210
        Me.CommandBarItem25.SuperTip = superToolTip10
        Me.CommandBarItem26.Caption = "Underline"
        Me.CommandBarItem26.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.FontUnderline
        Me.CommandBarItem26.Enabled = False
        Me.CommandBarItem26.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_FontUnderline, System.Drawing.Image)
        Me.CommandBarItem26.Id = 26
        Me.CommandBarItem26.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U)
        Me.CommandBarItem26.Name = "CommandBarItem26"
        'superToolTip11
        ' 
        superToolTip11.FixedTooltipWidth = True

        'toolTipTitleItem11
        '
        toolTipTitleItem11.Text = "Underline (Ctrl+U)"

        'toolTipItem11
        '
        toolTipItem11.LeftIndent = 6
        toolTipItem11.Text = "Underline the selected text."
        superToolTip11.Items.Add(toolTipTitleItem11)
        superToolTip11.Items.Add(toolTipItem11)
        superToolTip11.MaxWidth = 210
        Me.CommandBarItem26.SuperTip = superToolTip11
        Me.CommandColorBarItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.CommandColorBarItem1.Caption = "Foreground Color"
        Me.CommandColorBarItem1.CloseSubMenuOnClick = False
        Me.CommandColorBarItem1.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.ForeColor
        Me.CommandColorBarItem1.Enabled = False
        Me.CommandColorBarItem1.Glyph = CType(resources.GetObject("CommandColorBarItem1.Glyph"), System.Drawing.Image)
        Me.CommandColorBarItem1.Id = 27
        Me.CommandColorBarItem1.Name = "CommandColorBarItem1"
        'superToolTip12
        ' 
        superToolTip12.FixedTooltipWidth = True

        'toolTipTitleItem12
        '
        toolTipTitleItem12.Text = "Foreground Color"

        'toolTipItem12
        '
        toolTipItem12.LeftIndent = 6
        toolTipItem12.Text = "Change the text foreground color."
        superToolTip12.Items.Add(toolTipTitleItem12)
        superToolTip12.Items.Add(toolTipItem12)
        superToolTip12.MaxWidth = 210
        Me.CommandColorBarItem1.SuperTip = superToolTip12
        Me.CommandColorBarItem2.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.CommandColorBarItem2.Caption = "Background Color"
        Me.CommandColorBarItem2.CloseSubMenuOnClick = False
        Me.CommandColorBarItem2.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.BackColor
        Me.CommandColorBarItem2.Enabled = False
        Me.CommandColorBarItem2.Glyph = CType(resources.GetObject("CommandColorBarItem2.Glyph"), System.Drawing.Image)
        Me.CommandColorBarItem2.Id = 28
        Me.CommandColorBarItem2.Name = "CommandColorBarItem2"
        'superToolTip13
        ' 
        superToolTip13.FixedTooltipWidth = True

        'toolTipTitleItem13
        '
        toolTipTitleItem13.Text = "Background Color"

        'toolTipItem13
        '
        toolTipItem13.LeftIndent = 6
        toolTipItem13.Text = "Change the text background color."
        superToolTip13.Items.Add(toolTipTitleItem13)
        superToolTip13.Items.Add(toolTipItem13)
        superToolTip13.MaxWidth = 210
        Me.CommandColorBarItem2.SuperTip = superToolTip13
        Me.CommandBarItem27.Caption = "Align Text Left"
        Me.CommandBarItem27.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyLeft
        Me.CommandBarItem27.Enabled = False
        Me.CommandBarItem27.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_JustifyLeft, System.Drawing.Image)
        Me.CommandBarItem27.Id = 29
        Me.CommandBarItem27.Name = "CommandBarItem27"
        'superToolTip14
        ' 
        superToolTip14.FixedTooltipWidth = True

        'toolTipTitleItem14
        '
        toolTipTitleItem14.Text = "Align Text Left"

        'toolTipItem14
        '
        toolTipItem14.LeftIndent = 6
        toolTipItem14.Text = "Align text to the left."
        superToolTip14.Items.Add(toolTipTitleItem14)
        superToolTip14.Items.Add(toolTipItem14)
        superToolTip14.MaxWidth = 210
        Me.CommandBarItem27.SuperTip = superToolTip14
        Me.CommandBarItem28.Caption = "Center Text"
        Me.CommandBarItem28.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyCenter
        Me.CommandBarItem28.Enabled = False
        Me.CommandBarItem28.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_JustifyCenter, System.Drawing.Image)
        Me.CommandBarItem28.Id = 30
        Me.CommandBarItem28.Name = "CommandBarItem28"
        'superToolTip15
        ' 
        superToolTip15.FixedTooltipWidth = True

        'toolTipTitleItem15
        '
        toolTipTitleItem15.Text = "Center Text"

        'toolTipItem15
        '
        toolTipItem15.LeftIndent = 6
        toolTipItem15.Text = "Center text."
        superToolTip15.Items.Add(toolTipTitleItem15)
        superToolTip15.Items.Add(toolTipItem15)
        superToolTip15.MaxWidth = 210
        Me.CommandBarItem28.SuperTip = superToolTip15
        Me.CommandBarItem29.Caption = "Align Text Right"
        Me.CommandBarItem29.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyRight
        Me.CommandBarItem29.Enabled = False
        Me.CommandBarItem29.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_JustifyRight, System.Drawing.Image)
        Me.CommandBarItem29.Id = 31
        Me.CommandBarItem29.Name = "CommandBarItem29"
        'superToolTip16
        ' 
        superToolTip16.FixedTooltipWidth = True

        'toolTipTitleItem16
        '
        toolTipTitleItem16.Text = "Align Text Right"

        'toolTipItem16
        '
        toolTipItem16.LeftIndent = 6
        toolTipItem16.Text = "Align text to the right."
        superToolTip16.Items.Add(toolTipTitleItem16)
        superToolTip16.Items.Add(toolTipItem16)
        superToolTip16.MaxWidth = 210
        Me.CommandBarItem29.SuperTip = superToolTip16
        Me.CommandBarItem30.Caption = "Justify"
        Me.CommandBarItem30.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyJustify
        Me.CommandBarItem30.Enabled = False
        Me.CommandBarItem30.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_JustifyJustify, System.Drawing.Image)
        Me.CommandBarItem30.Id = 32
        Me.CommandBarItem30.Name = "CommandBarItem30"
        'superToolTip17
        ' 
        superToolTip17.FixedTooltipWidth = True

        'toolTipTitleItem17
        '
        toolTipTitleItem17.Text = "Justify"

        'toolTipItem17
        '
        toolTipItem17.LeftIndent = 6
        toolTipItem17.Text = "Align text to both the left and right sides, adding extra space between words as " & _
            "necessary."
        superToolTip17.Items.Add(toolTipTitleItem17)
        superToolTip17.Items.Add(toolTipItem17)
        superToolTip17.MaxWidth = 210
        Me.CommandBarItem30.SuperTip = superToolTip17
        Me.CommandBarItem35.Caption = "New Report"
        Me.CommandBarItem35.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.NewReport
        Me.CommandBarItem35.Description = "Create a new blank report."
        Me.CommandBarItem35.Enabled = False
        Me.CommandBarItem35.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_NewReport, System.Drawing.Image)
        Me.CommandBarItem35.Id = 37
        Me.CommandBarItem35.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N)
        Me.CommandBarItem35.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_NewReportLarge, System.Drawing.Image)
        Me.CommandBarItem35.Name = "CommandBarItem35"
        'superToolTip18
        ' 
        superToolTip18.FixedTooltipWidth = True

        'toolTipTitleItem18
        '
        toolTipTitleItem18.Text = "New Blank Report (Ctrl+N)"

        'toolTipItem18
        '
        toolTipItem18.LeftIndent = 6
        toolTipItem18.Text = "Create a new blank report."
        superToolTip18.Items.Add(toolTipTitleItem18)
        superToolTip18.Items.Add(toolTipItem18)
        superToolTip18.MaxWidth = 210
        Me.CommandBarItem35.SuperTip = superToolTip18
        Me.CommandBarItem36.Caption = "New Report via Wizard..."
        Me.CommandBarItem36.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.NewReportWizard
        Me.CommandBarItem36.Description = "Launch the report wizard to create a new report."
        Me.CommandBarItem36.Enabled = False
        Me.CommandBarItem36.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_NewReportWizard, System.Drawing.Image)
        Me.CommandBarItem36.Id = 38
        Me.CommandBarItem36.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W)
        Me.CommandBarItem36.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_NewReportWizardLarge, System.Drawing.Image)
        Me.CommandBarItem36.Name = "CommandBarItem36"
        'superToolTip19
        ' 
        superToolTip19.FixedTooltipWidth = True

        'toolTipTitleItem19
        '
        toolTipTitleItem19.Text = "New Report via Wizard (Ctrl+W)"

        'toolTipItem19
        '
        toolTipItem19.LeftIndent = 6
        toolTipItem19.Text = "Launch the report wizard to create a new report."
        superToolTip19.Items.Add(toolTipTitleItem19)
        superToolTip19.Items.Add(toolTipItem19)
        superToolTip19.MaxWidth = 210
        Me.CommandBarItem36.SuperTip = superToolTip19
        Me.CommandBarItem37.Caption = "Save"
        Me.CommandBarItem37.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SaveFile
        Me.CommandBarItem37.Description = "Save the current report."
        Me.CommandBarItem37.Enabled = False
        Me.CommandBarItem37.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_SaveFile, System.Drawing.Image)
        Me.CommandBarItem37.Id = 39
        Me.CommandBarItem37.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S)
        Me.CommandBarItem37.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_SaveFileLarge, System.Drawing.Image)
        Me.CommandBarItem37.Name = "CommandBarItem37"
        'superToolTip20
        ' 
        superToolTip20.FixedTooltipWidth = True

        'toolTipTitleItem20
        '
        toolTipTitleItem20.Text = "Save Report (Ctrl+S)"

        'toolTipItem20
        '
        toolTipItem20.LeftIndent = 6
        toolTipItem20.Text = "Save the current report."
        superToolTip20.Items.Add(toolTipTitleItem20)
        superToolTip20.Items.Add(toolTipItem20)
        superToolTip20.MaxWidth = 210
        Me.CommandBarItem37.SuperTip = superToolTip20
        Me.CommandBarItem38.Caption = "Save As..."
        Me.CommandBarItem38.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SaveFileAs
        Me.CommandBarItem38.Description = "Save the current report with a new name."
        Me.CommandBarItem38.Enabled = False
        Me.CommandBarItem38.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_SaveFileAs, System.Drawing.Image)
        Me.CommandBarItem38.Id = 40
        Me.CommandBarItem38.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_SaveFileAsLarge, System.Drawing.Image)
        Me.CommandBarItem38.Name = "CommandBarItem38"
        'superToolTip21
        ' 
        superToolTip21.FixedTooltipWidth = True

        'toolTipTitleItem21
        '
        toolTipTitleItem21.Text = "Save Report As"

        'toolTipItem21
        '
        toolTipItem21.LeftIndent = 6
        toolTipItem21.Text = "Save the current report with a new name."
        superToolTip21.Items.Add(toolTipTitleItem21)
        superToolTip21.Items.Add(toolTipItem21)
        superToolTip21.MaxWidth = 210
        Me.CommandBarItem38.SuperTip = superToolTip21
        Me.CommandBarItem39.Caption = "Cut"
        Me.CommandBarItem39.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Cut
        Me.CommandBarItem39.Enabled = False
        Me.CommandBarItem39.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_Cut, System.Drawing.Image)
        Me.CommandBarItem39.Id = 41
        Me.CommandBarItem39.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X)
        Me.CommandBarItem39.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_CutLarge, System.Drawing.Image)
        Me.CommandBarItem39.Name = "CommandBarItem39"
        'superToolTip22
        ' 
        superToolTip22.FixedTooltipWidth = True

        'toolTipTitleItem22
        '
        toolTipTitleItem22.Text = "Cut (Ctrl+X)"

        'toolTipItem22
        '
        toolTipItem22.LeftIndent = 6
        toolTipItem22.Text = "Cut the selected controls from the report and put them on the Clipboard."
        superToolTip22.Items.Add(toolTipTitleItem22)
        superToolTip22.Items.Add(toolTipItem22)
        superToolTip22.MaxWidth = 210
        Me.CommandBarItem39.SuperTip = superToolTip22
        Me.CommandBarItem40.Caption = "Copy"
        Me.CommandBarItem40.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Copy
        Me.CommandBarItem40.Enabled = False
        Me.CommandBarItem40.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_Copy, System.Drawing.Image)
        Me.CommandBarItem40.Id = 42
        Me.CommandBarItem40.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C)
        Me.CommandBarItem40.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_CopyLarge, System.Drawing.Image)
        Me.CommandBarItem40.Name = "CommandBarItem40"
        'superToolTip23
        ' 
        superToolTip23.FixedTooltipWidth = True

        'toolTipTitleItem23
        '
        toolTipTitleItem23.Text = "Copy (Ctrl+C)"

        'toolTipItem23
        '
        toolTipItem23.LeftIndent = 6
        toolTipItem23.Text = "Copy the selected controls and put them on the Clipboard."
        superToolTip23.Items.Add(toolTipTitleItem23)
        superToolTip23.Items.Add(toolTipItem23)
        superToolTip23.MaxWidth = 210
        Me.CommandBarItem40.SuperTip = superToolTip23
        Me.CommandBarItem41.Caption = "Paste"
        Me.CommandBarItem41.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Paste
        Me.CommandBarItem41.Enabled = False
        Me.CommandBarItem41.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_Paste, System.Drawing.Image)
        Me.CommandBarItem41.Id = 43
        Me.CommandBarItem41.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V)
        Me.CommandBarItem41.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_PasteLarge, System.Drawing.Image)
        Me.CommandBarItem41.Name = "CommandBarItem41"
        'superToolTip24
        ' 
        superToolTip24.FixedTooltipWidth = True

        'toolTipTitleItem24
        '
        toolTipTitleItem24.Text = "Paste (Ctrl+V)"

        'toolTipItem24
        '
        toolTipItem24.LeftIndent = 6
        toolTipItem24.Text = "Paste the contents of the Clipboard."
        superToolTip24.Items.Add(toolTipTitleItem24)
        superToolTip24.Items.Add(toolTipItem24)
        superToolTip24.MaxWidth = 210
        Me.CommandBarItem41.SuperTip = superToolTip24
        Me.CommandBarItem42.Caption = "Undo"
        Me.CommandBarItem42.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Undo
        Me.CommandBarItem42.Enabled = False
        Me.CommandBarItem42.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_Undo, System.Drawing.Image)
        Me.CommandBarItem42.Id = 44
        Me.CommandBarItem42.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z)
        Me.CommandBarItem42.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_UndoLarge, System.Drawing.Image)
        Me.CommandBarItem42.Name = "CommandBarItem42"
        Me.CommandBarItem42.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        'superToolTip25
        ' 
        superToolTip25.FixedTooltipWidth = True

        'toolTipTitleItem25
        '
        toolTipTitleItem25.Text = "Undo (Ctrl+Z)"

        'toolTipItem25
        '
        toolTipItem25.LeftIndent = 6
        toolTipItem25.Text = "Undo the last operation."
        superToolTip25.Items.Add(toolTipTitleItem25)
        superToolTip25.Items.Add(toolTipItem25)
        superToolTip25.MaxWidth = 210
        Me.CommandBarItem42.SuperTip = superToolTip25
        Me.CommandBarItem43.Caption = "Redo"
        Me.CommandBarItem43.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Redo
        Me.CommandBarItem43.Enabled = False
        Me.CommandBarItem43.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_Redo, System.Drawing.Image)
        Me.CommandBarItem43.Id = 45
        Me.CommandBarItem43.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y)
        Me.CommandBarItem43.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_RedoLarge, System.Drawing.Image)
        Me.CommandBarItem43.Name = "CommandBarItem43"
        Me.CommandBarItem43.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        'superToolTip26
        ' 
        superToolTip26.FixedTooltipWidth = True

        'toolTipTitleItem26
        '
        toolTipTitleItem26.Text = "Redo (Ctrl+Y)"

        'toolTipItem26
        '
        toolTipItem26.LeftIndent = 6
        toolTipItem26.Text = "Redo the last operation."
        superToolTip26.Items.Add(toolTipTitleItem26)
        superToolTip26.Items.Add(toolTipItem26)
        superToolTip26.MaxWidth = 210
        Me.CommandBarItem43.SuperTip = superToolTip26
        Me.CommandBarItem44.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.CommandBarItem44.Caption = "Zoom"
        Me.CommandBarItem44.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Zoom
        Me.CommandBarItem44.Enabled = False
        Me.CommandBarItem44.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_Zoom, System.Drawing.Image)
        Me.CommandBarItem44.Id = 46
        Me.CommandBarItem44.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_ZoomLarge, System.Drawing.Image)
        Me.CommandBarItem44.Name = "CommandBarItem44"
        Me.CommandBarItem44.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        'superToolTip27
        ' 
        superToolTip27.FixedTooltipWidth = True

        'toolTipTitleItem27
        '
        toolTipTitleItem27.Text = "Zoom"

        'toolTipItem27
        '
        toolTipItem27.LeftIndent = 6
        toolTipItem27.Text = "Change the zoom level of the document designer."
        superToolTip27.Items.Add(toolTipTitleItem27)
        superToolTip27.Items.Add(toolTipItem27)
        superToolTip27.MaxWidth = 210
        Me.CommandBarItem44.SuperTip = superToolTip27
        Me.CommandBarItem45.Caption = "Zoom In"
        Me.CommandBarItem45.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.ZoomIn
        Me.CommandBarItem45.Enabled = False
        Me.CommandBarItem45.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_ZoomIn, System.Drawing.Image)
        Me.CommandBarItem45.Id = 47
        Me.CommandBarItem45.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Add)
        Me.CommandBarItem45.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_ZoomInLarge, System.Drawing.Image)
        Me.CommandBarItem45.Name = "CommandBarItem45"
        Me.CommandBarItem45.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        'superToolTip28
        ' 
        superToolTip28.FixedTooltipWidth = True

        'toolTipTitleItem28
        '
        toolTipTitleItem28.Text = "Zoom In (Ctrl+Add)"

        'toolTipItem28
        '
        toolTipItem28.LeftIndent = 6
        toolTipItem28.Text = "Zoom in to get a close-up view of the report."
        superToolTip28.Items.Add(toolTipTitleItem28)
        superToolTip28.Items.Add(toolTipItem28)
        superToolTip28.MaxWidth = 210
        Me.CommandBarItem45.SuperTip = superToolTip28
        Me.CommandBarItem46.Caption = "Zoom Out"
        Me.CommandBarItem46.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.ZoomOut
        Me.CommandBarItem46.Enabled = False
        Me.CommandBarItem46.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_ZoomOut, System.Drawing.Image)
        Me.CommandBarItem46.Id = 48
        Me.CommandBarItem46.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Subtract)
        Me.CommandBarItem46.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_ZoomOutLarge, System.Drawing.Image)
        Me.CommandBarItem46.Name = "CommandBarItem46"
        Me.CommandBarItem46.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        'superToolTip29
        ' 
        superToolTip29.FixedTooltipWidth = True

        'toolTipTitleItem29
        '
        toolTipTitleItem29.Text = "Zoom Out (Ctrl+Subtract)"

        'toolTipItem29
        '
        toolTipItem29.LeftIndent = 6
        toolTipItem29.Text = "Zoom out to see more of the report at a reduced size."
        superToolTip29.Items.Add(toolTipTitleItem29)
        superToolTip29.Items.Add(toolTipItem29)
        superToolTip29.MaxWidth = 210
        Me.CommandBarItem46.SuperTip = superToolTip29
        Me.BarEditItem1.Edit = Me.RecentlyUsedItemsComboBox1
        Me.BarEditItem1.Id = 49
        Me.BarEditItem1.Name = "BarEditItem1"
        'superToolTip30
        '
        superToolTip30.FixedTooltipWidth = True
        'toolTipTitleItem30
        '
        toolTipTitleItem30.Text = "Font"
        'toolTipItem30
        '
        toolTipItem30.LeftIndent = 6
        toolTipItem30.Text = "Change the font face."
        superToolTip30.Items.Add(toolTipTitleItem30)
        superToolTip30.Items.Add(toolTipItem30)
        superToolTip30.MaxWidth = 210
        Me.BarEditItem1.SuperTip = superToolTip30
        Me.BarEditItem1.Width = 140
        Me.RecentlyUsedItemsComboBox1.AutoHeight = False
        Me.RecentlyUsedItemsComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RecentlyUsedItemsComboBox1.Name = "RecentlyUsedItemsComboBox1"
        Me.RecentlyUsedItemsComboBox1.UseParentBackground = True
        Me.BarEditItem2.Edit = Me.DesignRepositoryItemComboBox1
        Me.BarEditItem2.Id = 50
        Me.BarEditItem2.Name = "BarEditItem2"
        'superToolTip31
        ' 
        superToolTip31.FixedTooltipWidth = True
        'toolTipTitleItem31
        '
        toolTipTitleItem31.Text = "Font Size"
        'toolTipItem31
        '
        toolTipItem31.LeftIndent = 6
        toolTipItem31.Text = "Change the font size."
        superToolTip31.Items.Add(toolTipTitleItem31)
        superToolTip31.Items.Add(toolTipItem31)
        superToolTip31.MaxWidth = 210
        Me.BarEditItem2.SuperTip = superToolTip31
        Me.DesignRepositoryItemComboBox1.AutoHeight = False
        Me.DesignRepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DesignRepositoryItemComboBox1.Name = "DesignRepositoryItemComboBox1"
        Me.DesignRepositoryItemComboBox1.UseParentBackground = True
        Me.BarDockPanelsListItem1.Caption = "Windows"
        Me.BarDockPanelsListItem1.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_Windows, System.Drawing.Image)
        Me.BarDockPanelsListItem1.Id = 51
        Me.BarDockPanelsListItem1.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_WindowsLarge, System.Drawing.Image)
        Me.BarDockPanelsListItem1.Name = "BarDockPanelsListItem1"
        Me.BarDockPanelsListItem1.ShowCustomizationItem = False
        Me.BarDockPanelsListItem1.ShowDockPanels = True
        Me.BarDockPanelsListItem1.ShowToolbars = False
        'superToolTip32
        ' 
        superToolTip32.FixedTooltipWidth = True
        'toolTipTitleItem32
        '
        toolTipTitleItem32.Text = "Show/Hide Windows"
        'toolTipItem32
        '
        toolTipItem32.LeftIndent = 6
        toolTipItem32.Text = "Show or hide the Tool Box, Report Explorer, Field List and Property Grid windows."
        superToolTip32.Items.Add(toolTipTitleItem32)
        superToolTip32.Items.Add(toolTipItem32)
        superToolTip32.MaxWidth = 210
        Me.BarDockPanelsListItem1.SuperTip = superToolTip32
        Me.ScriptsCommandBarItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.ScriptsCommandBarItem1.Caption = "Scripts"
        Me.ScriptsCommandBarItem1.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Scripts
        Me.ScriptsCommandBarItem1.Enabled = False
        Me.ScriptsCommandBarItem1.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_Scripts, System.Drawing.Image)
        Me.ScriptsCommandBarItem1.Id = 52
        Me.ScriptsCommandBarItem1.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_ScriptsLarge, System.Drawing.Image)
        Me.ScriptsCommandBarItem1.Name = "ScriptsCommandBarItem1"
        'superToolTip33
        ' 
        superToolTip33.FixedTooltipWidth = True
        'toolTipTitleItem33
        '
        toolTipTitleItem33.Text = "Show/Hide Scripts"
        'toolTipItem33
        '
        toolTipItem33.LeftIndent = 6
        toolTipItem33.Text = "Show or hide the Scripts Editor."
        superToolTip33.Items.Add(toolTipTitleItem33)
        superToolTip33.Items.Add(toolTipItem33)
        superToolTip33.MaxWidth = 210
        Me.ScriptsCommandBarItem1.SuperTip = superToolTip33
        Me.CommandBarItem47.Caption = "Back"
        Me.CommandBarItem47.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HtmlBackward
        Me.CommandBarItem47.Enabled = False
        Me.CommandBarItem47.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_HtmlBackward, System.Drawing.Image)
        Me.CommandBarItem47.Id = 53
        Me.CommandBarItem47.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_HtmlBackwardLarge, System.Drawing.Image)
        Me.CommandBarItem47.LargeWidth = 65
        Me.CommandBarItem47.Name = "CommandBarItem47"
        'superToolTip34
        ' 
        superToolTip34.FixedTooltipWidth = True
        'toolTipTitleItem34
        '
        toolTipTitleItem34.Text = "Back"
        'toolTipItem34
        '
        toolTipItem34.LeftIndent = 6
        toolTipItem34.Text = "Move back to the previous page."
        superToolTip34.Items.Add(toolTipTitleItem34)
        superToolTip34.Items.Add(toolTipItem34)
        superToolTip34.MaxWidth = 210
        Me.CommandBarItem47.SuperTip = superToolTip34
        Me.CommandBarItem48.Caption = "Forward"
        Me.CommandBarItem48.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HtmlForward
        Me.CommandBarItem48.Enabled = False
        Me.CommandBarItem48.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_HtmlForward, System.Drawing.Image)
        Me.CommandBarItem48.Id = 54
        Me.CommandBarItem48.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_HtmlForwardLarge, System.Drawing.Image)
        Me.CommandBarItem48.LargeWidth = 65
        Me.CommandBarItem48.Name = "CommandBarItem48"
        'superToolTip35
        ' 
        superToolTip35.FixedTooltipWidth = True
        'toolTipTitleItem35
        '
        toolTipTitleItem35.Text = "Forward"
        'toolTipItem35
        '
        toolTipItem35.LeftIndent = 6
        toolTipItem35.Text = "Move forward to the next page."
        superToolTip35.Items.Add(toolTipTitleItem35)
        superToolTip35.Items.Add(toolTipItem35)
        superToolTip35.MaxWidth = 210
        Me.CommandBarItem48.SuperTip = superToolTip35
        Me.CommandBarItem49.Caption = "Home"
        Me.CommandBarItem49.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HtmlHome
        Me.CommandBarItem49.Enabled = False
        Me.CommandBarItem49.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_HtmlHome, System.Drawing.Image)
        Me.CommandBarItem49.Id = 55
        Me.CommandBarItem49.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_HtmlHomeLarge, System.Drawing.Image)
        Me.CommandBarItem49.Name = "CommandBarItem49"
        'superToolTip36
        ' 
        superToolTip36.FixedTooltipWidth = True
        'toolTipTitleItem36
        '
        toolTipTitleItem36.Text = "Home"
        'toolTipItem36
        '
        toolTipItem36.LeftIndent = 6
        toolTipItem36.Text = "Display the home page."
        superToolTip36.Items.Add(toolTipTitleItem36)
        superToolTip36.Items.Add(toolTipItem36)
        superToolTip36.MaxWidth = 210
        Me.CommandBarItem49.SuperTip = superToolTip36
        Me.CommandBarItem50.Caption = "Refresh"
        Me.CommandBarItem50.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HtmlRefresh
        Me.CommandBarItem50.Enabled = False
        Me.CommandBarItem50.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_HtmlRefresh, System.Drawing.Image)
        Me.CommandBarItem50.Id = 56
        Me.CommandBarItem50.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_HtmlRefreshLarge, System.Drawing.Image)
        Me.CommandBarItem50.Name = "CommandBarItem50"
        'superToolTip37
        ' 
        superToolTip37.FixedTooltipWidth = True
        'toolTipTitleItem37
        '
        toolTipTitleItem37.Text = "Refresh"
        'toolTipItem37
        '
        toolTipItem37.LeftIndent = 6
        toolTipItem37.Text = "Refresh this page."
        superToolTip37.Items.Add(toolTipTitleItem37)
        superToolTip37.Items.Add(toolTipItem37)
        superToolTip37.MaxWidth = 210
        Me.CommandBarItem50.SuperTip = superToolTip37
        Me.CommandBarItem51.Caption = "Find"
        Me.CommandBarItem51.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HtmlFind
        Me.CommandBarItem51.Enabled = False
        Me.CommandBarItem51.Glyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_HtmlFind, System.Drawing.Image)
        Me.CommandBarItem51.Id = 57
        Me.CommandBarItem51.LargeGlyph = CType(XRDesignRibbonControllerResources.RibbonUserDesigner_HtmlFindLarge, System.Drawing.Image)
        Me.CommandBarItem51.Name = "CommandBarItem51"
        'superToolTip38
        ' 
        superToolTip38.FixedTooltipWidth = True
        'toolTipTitleItem38
        '
        toolTipTitleItem38.Text = "Find"
        'toolTipItem38
        '
        toolTipItem38.LeftIndent = 6
        toolTipItem38.Text = "Find the text on this page."
        superToolTip38.Items.Add(toolTipTitleItem38)
        superToolTip38.Items.Add(toolTipItem38)
        superToolTip38.MaxWidth = 210
        Me.CommandBarItem51.SuperTip = superToolTip38
        Me.XrDesignBarButtonGroup1.Id = 60
        Me.XrDesignBarButtonGroup1.ItemLinks.Add(Me.CommandColorBarItem2)
        Me.XrDesignBarButtonGroup1.ItemLinks.Add(Me.CommandColorBarItem1)
    End Sub

End Class
