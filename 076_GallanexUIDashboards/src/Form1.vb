Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem11 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem12 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem15 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem16 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem17 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem18 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim SuperToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem19 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem20 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem20 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem21 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem22 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip23 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem23 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem23 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip24 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem24 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem24 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip25 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem25 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip26 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem26 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem26 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip27 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem27 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem27 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip28 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem28 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem28 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip29 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem29 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem29 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip30 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem30 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem30 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip31 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem31 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem31 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip32 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem32 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem32 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip33 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem33 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem33 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip34 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem34 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem34 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip35 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem35 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem35 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip36 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem36 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem36 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip37 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem37 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem37 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip38 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem38 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem38 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip39 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem39 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem39 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.CommandBarItem15.Caption = "Remove Horizontal Spacing"
        Me.CommandBarItem15.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceConcatenate
        Me.CommandBarItem15.Enabled = False
        Me.CommandBarItem15.Glyph = CType(resources.GetObject("CommandBarItem15.Glyph"), System.Drawing.Image)
        Me.CommandBarItem15.Id = 15
        Me.CommandBarItem15.Name = "CommandBarItem15"
        SuperToolTip1.FixedTooltipWidth = True
        ToolTipTitleItem1.Text = "Remove Horizontal Spacing"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Remove the horizontal spacing between the selected controls."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.MaxWidth = 210
        Me.CommandBarItem15.SuperTip = SuperToolTip1
        Me.CommandBarItem16.Caption = "Make Vertical Spacing Equal"
        Me.CommandBarItem16.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceMakeEqual
        Me.CommandBarItem16.Enabled = False
        Me.CommandBarItem16.Glyph = CType(resources.GetObject("CommandBarItem16.Glyph"), System.Drawing.Image)
        Me.CommandBarItem16.Id = 16
        Me.CommandBarItem16.Name = "CommandBarItem16"
        SuperToolTip2.FixedTooltipWidth = True
        ToolTipTitleItem2.Text = "Make Vertical Spacing Equal"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Make the vertical spacing between the selected controls equal."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.MaxWidth = 210
        Me.CommandBarItem16.SuperTip = SuperToolTip2
        Me.CommandBarItem17.Caption = "Increase Vertical Spacing"
        Me.CommandBarItem17.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceIncrease
        Me.CommandBarItem17.Enabled = False
        Me.CommandBarItem17.Glyph = CType(resources.GetObject("CommandBarItem17.Glyph"), System.Drawing.Image)
        Me.CommandBarItem17.Id = 17
        Me.CommandBarItem17.Name = "CommandBarItem17"
        SuperToolTip3.FixedTooltipWidth = True
        ToolTipTitleItem3.Text = "Increase Vertical Spacing"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Increase the vertical spacing between the selected controls."
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.MaxWidth = 210
        Me.CommandBarItem17.SuperTip = SuperToolTip3
        Me.CommandBarItem18.Caption = "Decrease Vertical Spacing"
        Me.CommandBarItem18.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceDecrease
        Me.CommandBarItem18.Enabled = False
        Me.CommandBarItem18.Glyph = CType(resources.GetObject("CommandBarItem18.Glyph"), System.Drawing.Image)
        Me.CommandBarItem18.Id = 18
        Me.CommandBarItem18.Name = "CommandBarItem18"
        SuperToolTip4.FixedTooltipWidth = True
        ToolTipTitleItem4.Text = "Decrease Vertical Spacing"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Decrease the vertical spacing between the selected controls."
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.MaxWidth = 210
        Me.CommandBarItem18.SuperTip = SuperToolTip4
        Me.CommandBarItem19.Caption = "Remove Vertical Spacing"
        Me.CommandBarItem19.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceConcatenate
        Me.CommandBarItem19.Enabled = False
        Me.CommandBarItem19.Glyph = CType(resources.GetObject("CommandBarItem19.Glyph"), System.Drawing.Image)
        Me.CommandBarItem19.Id = 19
        Me.CommandBarItem19.Name = "CommandBarItem19"
        SuperToolTip5.FixedTooltipWidth = True
        ToolTipTitleItem5.Text = "Remove Vertical Spacing"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Remove the vertical spacing between the selected controls."
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.MaxWidth = 210
        Me.CommandBarItem19.SuperTip = SuperToolTip5
        Me.CommandBarItem20.Caption = "Center Horizontally"
        Me.CommandBarItem20.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.CenterHorizontally
        Me.CommandBarItem20.Enabled = False
        Me.CommandBarItem20.Glyph = CType(resources.GetObject("CommandBarItem20.Glyph"), System.Drawing.Image)
        Me.CommandBarItem20.Id = 20
        Me.CommandBarItem20.Name = "CommandBarItem20"
        SuperToolTip6.FixedTooltipWidth = True
        ToolTipTitleItem6.Text = "Center Horizontally"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Horizontally center the selected controls within a band."
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.MaxWidth = 210
        Me.CommandBarItem20.SuperTip = SuperToolTip6
        Me.CommandBarItem21.Caption = "Center Vetically"
        Me.CommandBarItem21.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.CenterVertically
        Me.CommandBarItem21.Enabled = False
        Me.CommandBarItem21.Glyph = CType(resources.GetObject("CommandBarItem21.Glyph"), System.Drawing.Image)
        Me.CommandBarItem21.Id = 21
        Me.CommandBarItem21.Name = "CommandBarItem21"
        SuperToolTip7.FixedTooltipWidth = True
        ToolTipTitleItem7.Text = "Center Vetically"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Vertically center the selected controls within a band."
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.MaxWidth = 210
        Me.CommandBarItem21.SuperTip = SuperToolTip7
        Me.CommandBarItem22.Caption = "Bring to Front"
        Me.CommandBarItem22.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.BringToFront
        Me.CommandBarItem22.Enabled = False
        Me.CommandBarItem22.Glyph = CType(resources.GetObject("CommandBarItem22.Glyph"), System.Drawing.Image)
        Me.CommandBarItem22.Id = 22
        Me.CommandBarItem22.Name = "CommandBarItem22"
        SuperToolTip8.FixedTooltipWidth = True
        ToolTipTitleItem8.Text = "Bring to Front"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Bring the selected controls to the front."
        SuperToolTip8.Items.Add(ToolTipTitleItem8)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.MaxWidth = 210
        Me.CommandBarItem22.SuperTip = SuperToolTip8
        Me.CommandBarItem23.Caption = "Send to Back"
        Me.CommandBarItem23.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SendToBack
        Me.CommandBarItem23.Enabled = False
        Me.CommandBarItem23.Glyph = CType(resources.GetObject("CommandBarItem23.Glyph"), System.Drawing.Image)
        Me.CommandBarItem23.Id = 23
        Me.CommandBarItem23.Name = "CommandBarItem23"
        SuperToolTip9.FixedTooltipWidth = True
        ToolTipTitleItem9.Text = "Send to Back"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "Move the selected controls to the back."
        SuperToolTip9.Items.Add(ToolTipTitleItem9)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.MaxWidth = 210
        Me.CommandBarItem23.SuperTip = SuperToolTip9
        Me.CommandBarItem24.Caption = "Bold"
        Me.CommandBarItem24.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.FontBold
        Me.CommandBarItem24.Enabled = False
        Me.CommandBarItem24.Glyph = CType(resources.GetObject("CommandBarItem24.Glyph"), System.Drawing.Image)
        Me.CommandBarItem24.Id = 24
        Me.CommandBarItem24.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B)
        Me.CommandBarItem24.Name = "CommandBarItem24"
        SuperToolTip10.FixedTooltipWidth = True
        ToolTipTitleItem10.Text = "Bold (Ctrl+B)"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Make the selected text bold."
        SuperToolTip10.Items.Add(ToolTipTitleItem10)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.MaxWidth = 210
        Me.CommandBarItem24.SuperTip = SuperToolTip10
        Me.CommandBarItem25.Caption = "Italic"
        Me.CommandBarItem25.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.FontItalic
        Me.CommandBarItem25.Enabled = False
        Me.CommandBarItem25.Glyph = CType(resources.GetObject("CommandBarItem25.Glyph"), System.Drawing.Image)
        Me.CommandBarItem25.Id = 25
        Me.CommandBarItem25.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I)
        Me.CommandBarItem25.Name = "CommandBarItem25"
        SuperToolTip11.FixedTooltipWidth = True
        ToolTipTitleItem11.Text = "Italic (Ctrl+I)"
        ToolTipItem11.LeftIndent = 6
        ToolTipItem11.Text = "Italicize the text."
        SuperToolTip11.Items.Add(ToolTipTitleItem11)
        SuperToolTip11.Items.Add(ToolTipItem11)
        SuperToolTip11.MaxWidth = 210
        Me.CommandBarItem25.SuperTip = SuperToolTip11
        Me.CommandBarItem26.Caption = "Underline"
        Me.CommandBarItem26.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.FontUnderline
        Me.CommandBarItem26.Enabled = False
        Me.CommandBarItem26.Glyph = CType(resources.GetObject("CommandBarItem26.Glyph"), System.Drawing.Image)
        Me.CommandBarItem26.Id = 26
        Me.CommandBarItem26.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U)
        Me.CommandBarItem26.Name = "CommandBarItem26"
        SuperToolTip12.FixedTooltipWidth = True
        ToolTipTitleItem12.Text = "Underline (Ctrl+U)"
        ToolTipItem12.LeftIndent = 6
        ToolTipItem12.Text = "Underline the selected text."
        SuperToolTip12.Items.Add(ToolTipTitleItem12)
        SuperToolTip12.Items.Add(ToolTipItem12)
        SuperToolTip12.MaxWidth = 210
        Me.CommandBarItem26.SuperTip = SuperToolTip12
        Me.CommandColorBarItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.CommandColorBarItem1.Caption = "Foreground Color"
        Me.CommandColorBarItem1.CloseSubMenuOnClick = False
        Me.CommandColorBarItem1.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.ForeColor
        Me.CommandColorBarItem1.Enabled = False
        Me.CommandColorBarItem1.Glyph = CType(resources.GetObject("CommandColorBarItem1.Glyph"), System.Drawing.Image)
        Me.CommandColorBarItem1.Id = 27
        Me.CommandColorBarItem1.Name = "CommandColorBarItem1"
        SuperToolTip13.FixedTooltipWidth = True
        ToolTipTitleItem13.Text = "Foreground Color"
        ToolTipItem13.LeftIndent = 6
        ToolTipItem13.Text = "Change the text foreground color."
        SuperToolTip13.Items.Add(ToolTipTitleItem13)
        SuperToolTip13.Items.Add(ToolTipItem13)
        SuperToolTip13.MaxWidth = 210
        Me.CommandColorBarItem1.SuperTip = SuperToolTip13
        Me.CommandColorBarItem2.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.CommandColorBarItem2.Caption = "Background Color"
        Me.CommandColorBarItem2.CloseSubMenuOnClick = False
        Me.CommandColorBarItem2.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.BackColor
        Me.CommandColorBarItem2.Enabled = False
        Me.CommandColorBarItem2.Glyph = CType(resources.GetObject("CommandColorBarItem2.Glyph"), System.Drawing.Image)
        Me.CommandColorBarItem2.Id = 28
        Me.CommandColorBarItem2.Name = "CommandColorBarItem2"
        SuperToolTip14.FixedTooltipWidth = True
        ToolTipTitleItem14.Text = "Background Color"
        ToolTipItem14.LeftIndent = 6
        ToolTipItem14.Text = "Change the text background color."
        SuperToolTip14.Items.Add(ToolTipTitleItem14)
        SuperToolTip14.Items.Add(ToolTipItem14)
        SuperToolTip14.MaxWidth = 210
        Me.CommandColorBarItem2.SuperTip = SuperToolTip14
        Me.CommandBarItem27.Caption = "Align Text Left"
        Me.CommandBarItem27.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyLeft
        Me.CommandBarItem27.Enabled = False
        Me.CommandBarItem27.Glyph = CType(resources.GetObject("CommandBarItem27.Glyph"), System.Drawing.Image)
        Me.CommandBarItem27.Id = 29
        Me.CommandBarItem27.Name = "CommandBarItem27"
        SuperToolTip15.FixedTooltipWidth = True
        ToolTipTitleItem15.Text = "Align Text Left"
        ToolTipItem15.LeftIndent = 6
        ToolTipItem15.Text = "Align text to the left."
        SuperToolTip15.Items.Add(ToolTipTitleItem15)
        SuperToolTip15.Items.Add(ToolTipItem15)
        SuperToolTip15.MaxWidth = 210
        Me.CommandBarItem27.SuperTip = SuperToolTip15
        Me.CommandBarItem28.Caption = "Center Text"
        Me.CommandBarItem28.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyCenter
        Me.CommandBarItem28.Enabled = False
        Me.CommandBarItem28.Glyph = CType(resources.GetObject("CommandBarItem28.Glyph"), System.Drawing.Image)
        Me.CommandBarItem28.Id = 30
        Me.CommandBarItem28.Name = "CommandBarItem28"
        SuperToolTip16.FixedTooltipWidth = True
        ToolTipTitleItem16.Text = "Center Text"
        ToolTipItem16.LeftIndent = 6
        ToolTipItem16.Text = "Center text."
        SuperToolTip16.Items.Add(ToolTipTitleItem16)
        SuperToolTip16.Items.Add(ToolTipItem16)
        SuperToolTip16.MaxWidth = 210
        Me.CommandBarItem28.SuperTip = SuperToolTip16
        Me.CommandBarItem29.Caption = "Align Text Right"
        Me.CommandBarItem29.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyRight
        Me.CommandBarItem29.Enabled = False
        Me.CommandBarItem29.Glyph = CType(resources.GetObject("CommandBarItem29.Glyph"), System.Drawing.Image)
        Me.CommandBarItem29.Id = 31
        Me.CommandBarItem29.Name = "CommandBarItem29"
        SuperToolTip17.FixedTooltipWidth = True
        ToolTipTitleItem17.Text = "Align Text Right"
        ToolTipItem17.LeftIndent = 6
        ToolTipItem17.Text = "Align text to the right."
        SuperToolTip17.Items.Add(ToolTipTitleItem17)
        SuperToolTip17.Items.Add(ToolTipItem17)
        SuperToolTip17.MaxWidth = 210
        Me.CommandBarItem29.SuperTip = SuperToolTip17
        Me.CommandBarItem30.Caption = "Justify"
        Me.CommandBarItem30.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.JustifyJustify
        Me.CommandBarItem30.Enabled = False
        Me.CommandBarItem30.Glyph = CType(resources.GetObject("CommandBarItem30.Glyph"), System.Drawing.Image)
        Me.CommandBarItem30.Id = 32
        Me.CommandBarItem30.Name = "CommandBarItem30"
        SuperToolTip18.FixedTooltipWidth = True
        ToolTipTitleItem18.Text = "Justify"
        ToolTipItem18.LeftIndent = 6
        ToolTipItem18.Text = "Align text to both the left and right sides, adding extra space between words as n" & _
            "ecessary."
        SuperToolTip18.Items.Add(ToolTipTitleItem18)
        SuperToolTip18.Items.Add(ToolTipItem18)
        SuperToolTip18.MaxWidth = 210
        Me.CommandBarItem30.SuperTip = SuperToolTip18
        Me.CommandBarItem31.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.CommandBarItem31.Caption = "New Report"
        Me.CommandBarItem31.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.NewReport
        Me.CommandBarItem31.Glyph = CType(resources.GetObject("CommandBarItem31.Glyph"), System.Drawing.Image)
        Me.CommandBarItem31.Id = 33
        Me.CommandBarItem31.LargeGlyph = CType(resources.GetObject("CommandBarItem31.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem31.Name = "CommandBarItem31"
        SuperToolTip19.FixedTooltipWidth = True
        ToolTipTitleItem19.Text = "New Blank Report"
        ToolTipItem19.LeftIndent = 6
        ToolTipItem19.Text = "Create a new blank report."
        SuperToolTip19.Items.Add(ToolTipTitleItem19)
        SuperToolTip19.Items.Add(ToolTipItem19)
        SuperToolTip19.MaxWidth = 210
        Me.CommandBarItem31.SuperTip = SuperToolTip19
        Me.CommandBarItem32.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.CommandBarItem32.Caption = "Save"
        Me.CommandBarItem32.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SaveFile
        Me.CommandBarItem32.Enabled = False
        Me.CommandBarItem32.Glyph = CType(resources.GetObject("CommandBarItem32.Glyph"), System.Drawing.Image)
        Me.CommandBarItem32.Id = 34
        Me.CommandBarItem32.LargeGlyph = CType(resources.GetObject("CommandBarItem32.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem32.Name = "CommandBarItem32"
        SuperToolTip20.FixedTooltipWidth = True
        ToolTipTitleItem20.Text = "Save Report"
        ToolTipItem20.LeftIndent = 6
        ToolTipItem20.Text = "Save the current report."
        SuperToolTip20.Items.Add(ToolTipTitleItem20)
        SuperToolTip20.Items.Add(ToolTipItem20)
        SuperToolTip20.MaxWidth = 210
        Me.CommandBarItem32.SuperTip = SuperToolTip20
        Me.CommandBarItem33.Caption = "Save All"
        Me.CommandBarItem33.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SaveAll
        Me.CommandBarItem33.Enabled = False
        Me.CommandBarItem33.Glyph = CType(resources.GetObject("CommandBarItem33.Glyph"), System.Drawing.Image)
        Me.CommandBarItem33.Id = 35
        Me.CommandBarItem33.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L)
        Me.CommandBarItem33.LargeGlyph = CType(resources.GetObject("CommandBarItem33.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem33.Name = "CommandBarItem33"
        SuperToolTip21.FixedTooltipWidth = True
        ToolTipTitleItem21.Text = "Save All Reports (Ctrl+L)"
        ToolTipItem21.LeftIndent = 6
        ToolTipItem21.Text = "Save all modified reports."
        SuperToolTip21.Items.Add(ToolTipTitleItem21)
        SuperToolTip21.Items.Add(ToolTipItem21)
        SuperToolTip21.MaxWidth = 210
        Me.CommandBarItem33.SuperTip = SuperToolTip21
        Me.CommandBarItem34.Caption = "Open..."
        Me.CommandBarItem34.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.OpenFile
        Me.CommandBarItem34.Glyph = CType(resources.GetObject("CommandBarItem34.Glyph"), System.Drawing.Image)
        Me.CommandBarItem34.Id = 36
        Me.CommandBarItem34.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O)
        Me.CommandBarItem34.LargeGlyph = CType(resources.GetObject("CommandBarItem34.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem34.Name = "CommandBarItem34"
        SuperToolTip22.FixedTooltipWidth = True
        ToolTipTitleItem22.Text = "Open Report (Ctrl+O)"
        ToolTipItem22.LeftIndent = 6
        ToolTipItem22.Text = "Open a report."
        SuperToolTip22.Items.Add(ToolTipTitleItem22)
        SuperToolTip22.Items.Add(ToolTipItem22)
        SuperToolTip22.MaxWidth = 210
        Me.CommandBarItem34.SuperTip = SuperToolTip22
        Me.CommandBarItem35.Caption = "New Report"
        Me.CommandBarItem35.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.NewReport
        Me.CommandBarItem35.Description = "Create a new blank report."
        Me.CommandBarItem35.Glyph = CType(resources.GetObject("CommandBarItem35.Glyph"), System.Drawing.Image)
        Me.CommandBarItem35.Id = 37
        Me.CommandBarItem35.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N)
        Me.CommandBarItem35.LargeGlyph = CType(resources.GetObject("CommandBarItem35.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem35.Name = "CommandBarItem35"
        SuperToolTip23.FixedTooltipWidth = True
        ToolTipTitleItem23.Text = "New Blank Report (Ctrl+N)"
        ToolTipItem23.LeftIndent = 6
        ToolTipItem23.Text = "Create a new blank report."
        SuperToolTip23.Items.Add(ToolTipTitleItem23)
        SuperToolTip23.Items.Add(ToolTipItem23)
        SuperToolTip23.MaxWidth = 210
        Me.CommandBarItem35.SuperTip = SuperToolTip23
        Me.CommandBarItem36.Caption = "New Report via Wizard..."
        Me.CommandBarItem36.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.NewReportWizard
        Me.CommandBarItem36.Description = "Launch the report wizard to create a new report."
        Me.CommandBarItem36.Glyph = CType(resources.GetObject("CommandBarItem36.Glyph"), System.Drawing.Image)
        Me.CommandBarItem36.Id = 38
        Me.CommandBarItem36.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W)
        Me.CommandBarItem36.LargeGlyph = CType(resources.GetObject("CommandBarItem36.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem36.Name = "CommandBarItem36"
        SuperToolTip24.FixedTooltipWidth = True
        ToolTipTitleItem24.Text = "New Report via Wizard (Ctrl+W)"
        ToolTipItem24.LeftIndent = 6
        ToolTipItem24.Text = "Launch the report wizard to create a new report."
        SuperToolTip24.Items.Add(ToolTipTitleItem24)
        SuperToolTip24.Items.Add(ToolTipItem24)
        SuperToolTip24.MaxWidth = 210
        Me.CommandBarItem36.SuperTip = SuperToolTip24
        Me.CommandBarItem37.Caption = "Save"
        Me.CommandBarItem37.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SaveFile
        Me.CommandBarItem37.Description = "Save the current report."
        Me.CommandBarItem37.Enabled = False
        Me.CommandBarItem37.Glyph = CType(resources.GetObject("CommandBarItem37.Glyph"), System.Drawing.Image)
        Me.CommandBarItem37.Id = 39
        Me.CommandBarItem37.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S)
        Me.CommandBarItem37.LargeGlyph = CType(resources.GetObject("CommandBarItem37.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem37.Name = "CommandBarItem37"
        SuperToolTip25.FixedTooltipWidth = True
        ToolTipTitleItem25.Text = "Save Report (Ctrl+S)"
        ToolTipItem25.LeftIndent = 6
        ToolTipItem25.Text = "Save the current report."
        SuperToolTip25.Items.Add(ToolTipTitleItem25)
        SuperToolTip25.Items.Add(ToolTipItem25)
        SuperToolTip25.MaxWidth = 210
        Me.CommandBarItem37.SuperTip = SuperToolTip25
        Me.CommandBarItem38.Caption = "Save As..."
        Me.CommandBarItem38.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SaveFileAs
        Me.CommandBarItem38.Description = "Save the current report with a new name."
        Me.CommandBarItem38.Enabled = False
        Me.CommandBarItem38.Glyph = CType(resources.GetObject("CommandBarItem38.Glyph"), System.Drawing.Image)
        Me.CommandBarItem38.Id = 40
        Me.CommandBarItem38.LargeGlyph = CType(resources.GetObject("CommandBarItem38.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem38.Name = "CommandBarItem38"
        SuperToolTip26.FixedTooltipWidth = True
        ToolTipTitleItem26.Text = "Save Report As"
        ToolTipItem26.LeftIndent = 6
        ToolTipItem26.Text = "Save the current report with a new name."
        SuperToolTip26.Items.Add(ToolTipTitleItem26)
        SuperToolTip26.Items.Add(ToolTipItem26)
        SuperToolTip26.MaxWidth = 210
        Me.CommandBarItem38.SuperTip = SuperToolTip26
        Me.CommandBarItem39.Caption = "Cut"
        Me.CommandBarItem39.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Cut
        Me.CommandBarItem39.Enabled = False
        Me.CommandBarItem39.Glyph = CType(resources.GetObject("CommandBarItem39.Glyph"), System.Drawing.Image)
        Me.CommandBarItem39.Id = 41
        Me.CommandBarItem39.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X)
        Me.CommandBarItem39.LargeGlyph = CType(resources.GetObject("CommandBarItem39.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem39.Name = "CommandBarItem39"
        SuperToolTip27.FixedTooltipWidth = True
        ToolTipTitleItem27.Text = "Cut (Ctrl+X)"
        ToolTipItem27.LeftIndent = 6
        ToolTipItem27.Text = "Cut the selected controls from the report and put them on the Clipboard."
        SuperToolTip27.Items.Add(ToolTipTitleItem27)
        SuperToolTip27.Items.Add(ToolTipItem27)
        SuperToolTip27.MaxWidth = 210
        Me.CommandBarItem39.SuperTip = SuperToolTip27
        Me.CommandBarItem40.Caption = "Copy"
        Me.CommandBarItem40.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Copy
        Me.CommandBarItem40.Enabled = False
        Me.CommandBarItem40.Glyph = CType(resources.GetObject("CommandBarItem40.Glyph"), System.Drawing.Image)
        Me.CommandBarItem40.Id = 42
        Me.CommandBarItem40.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C)
        Me.CommandBarItem40.LargeGlyph = CType(resources.GetObject("CommandBarItem40.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem40.Name = "CommandBarItem40"
        SuperToolTip28.FixedTooltipWidth = True
        ToolTipTitleItem28.Text = "Copy (Ctrl+C)"
        ToolTipItem28.LeftIndent = 6
        ToolTipItem28.Text = "Copy the selected controls and put them on the Clipboard."
        SuperToolTip28.Items.Add(ToolTipTitleItem28)
        SuperToolTip28.Items.Add(ToolTipItem28)
        SuperToolTip28.MaxWidth = 210
        Me.CommandBarItem40.SuperTip = SuperToolTip28
        Me.CommandBarItem41.Caption = "Paste"
        Me.CommandBarItem41.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Paste
        Me.CommandBarItem41.Enabled = False
        Me.CommandBarItem41.Glyph = CType(resources.GetObject("CommandBarItem41.Glyph"), System.Drawing.Image)
        Me.CommandBarItem41.Id = 43
        Me.CommandBarItem41.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V)
        Me.CommandBarItem41.LargeGlyph = CType(resources.GetObject("CommandBarItem41.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem41.Name = "CommandBarItem41"
        SuperToolTip29.FixedTooltipWidth = True
        ToolTipTitleItem29.Text = "Paste (Ctrl+V)"
        ToolTipItem29.LeftIndent = 6
        ToolTipItem29.Text = "Paste the contents of the Clipboard."
        SuperToolTip29.Items.Add(ToolTipTitleItem29)
        SuperToolTip29.Items.Add(ToolTipItem29)
        SuperToolTip29.MaxWidth = 210
        Me.CommandBarItem41.SuperTip = SuperToolTip29
        Me.CommandBarItem42.Caption = "Undo"
        Me.CommandBarItem42.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Undo
        Me.CommandBarItem42.Enabled = False
        Me.CommandBarItem42.Glyph = CType(resources.GetObject("CommandBarItem42.Glyph"), System.Drawing.Image)
        Me.CommandBarItem42.Id = 44
        Me.CommandBarItem42.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z)
        Me.CommandBarItem42.LargeGlyph = CType(resources.GetObject("CommandBarItem42.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem42.Name = "CommandBarItem42"
        SuperToolTip30.FixedTooltipWidth = True
        ToolTipTitleItem30.Text = "Undo (Ctrl+Z)"
        ToolTipItem30.LeftIndent = 6
        ToolTipItem30.Text = "Undo the last operation."
        SuperToolTip30.Items.Add(ToolTipTitleItem30)
        SuperToolTip30.Items.Add(ToolTipItem30)
        SuperToolTip30.MaxWidth = 210
        Me.CommandBarItem42.SuperTip = SuperToolTip30
        Me.CommandBarItem43.Caption = "Redo"
        Me.CommandBarItem43.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Redo
        Me.CommandBarItem43.Enabled = False
        Me.CommandBarItem43.Glyph = CType(resources.GetObject("CommandBarItem43.Glyph"), System.Drawing.Image)
        Me.CommandBarItem43.Id = 45
        Me.CommandBarItem43.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y)
        Me.CommandBarItem43.LargeGlyph = CType(resources.GetObject("CommandBarItem43.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem43.Name = "CommandBarItem43"
        SuperToolTip31.FixedTooltipWidth = True
        ToolTipTitleItem31.Text = "Redo (Ctrl+Y)"
        ToolTipItem31.LeftIndent = 6
        ToolTipItem31.Text = "Redo the last operation."
        SuperToolTip31.Items.Add(ToolTipTitleItem31)
        SuperToolTip31.Items.Add(ToolTipItem31)
        SuperToolTip31.MaxWidth = 210
        Me.CommandBarItem43.SuperTip = SuperToolTip31
        Me.CommandBarItem44.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.CommandBarItem44.Caption = "Zoom"
        Me.CommandBarItem44.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Zoom
        Me.CommandBarItem44.Enabled = False
        Me.CommandBarItem44.Glyph = CType(resources.GetObject("CommandBarItem44.Glyph"), System.Drawing.Image)
        Me.CommandBarItem44.Id = 46
        Me.CommandBarItem44.LargeGlyph = CType(resources.GetObject("CommandBarItem44.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem44.Name = "CommandBarItem44"
        SuperToolTip32.FixedTooltipWidth = True
        ToolTipTitleItem32.Text = "Zoom"
        ToolTipItem32.LeftIndent = 6
        ToolTipItem32.Text = "Change the zoom level of the document designer."
        SuperToolTip32.Items.Add(ToolTipTitleItem32)
        SuperToolTip32.Items.Add(ToolTipItem32)
        SuperToolTip32.MaxWidth = 210
        Me.CommandBarItem44.SuperTip = SuperToolTip32
        Me.CommandBarItem45.Caption = "Zoom In"
        Me.CommandBarItem45.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.ZoomIn
        Me.CommandBarItem45.Enabled = False
        Me.CommandBarItem45.Glyph = CType(resources.GetObject("CommandBarItem45.Glyph"), System.Drawing.Image)
        Me.CommandBarItem45.Id = 47
        Me.CommandBarItem45.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Add)
        Me.CommandBarItem45.LargeGlyph = CType(resources.GetObject("CommandBarItem45.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem45.Name = "CommandBarItem45"
        SuperToolTip33.FixedTooltipWidth = True
        ToolTipTitleItem33.Text = "Zoom In (Ctrl+Add)"
        ToolTipItem33.LeftIndent = 6
        ToolTipItem33.Text = "Zoom in to get a close-up view of the report."
        SuperToolTip33.Items.Add(ToolTipTitleItem33)
        SuperToolTip33.Items.Add(ToolTipItem33)
        SuperToolTip33.MaxWidth = 210
        Me.CommandBarItem45.SuperTip = SuperToolTip33
        Me.CommandBarItem46.Caption = "Zoom Out"
        Me.CommandBarItem46.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.ZoomOut
        Me.CommandBarItem46.Enabled = False
        Me.CommandBarItem46.Glyph = CType(resources.GetObject("CommandBarItem46.Glyph"), System.Drawing.Image)
        Me.CommandBarItem46.Id = 48
        Me.CommandBarItem46.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Subtract)
        Me.CommandBarItem46.LargeGlyph = CType(resources.GetObject("CommandBarItem46.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem46.Name = "CommandBarItem46"
        SuperToolTip34.FixedTooltipWidth = True
        ToolTipTitleItem34.Text = "Zoom Out (Ctrl+Subtract)"
        ToolTipItem34.LeftIndent = 6
        ToolTipItem34.Text = "Zoom out to see more of the report at a reduced size."
        SuperToolTip34.Items.Add(ToolTipTitleItem34)
        SuperToolTip34.Items.Add(ToolTipItem34)
        SuperToolTip34.MaxWidth = 210
        Me.CommandBarItem46.SuperTip = SuperToolTip34
        Me.RecentlyUsedItemsComboBox1.AutoHeight = False
        Me.RecentlyUsedItemsComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RecentlyUsedItemsComboBox1.Name = "RecentlyUsedItemsComboBox1"
        Me.RecentlyUsedItemsComboBox1.UseParentBackground = True
        Me.BarEditItem1.Edit = Me.RecentlyUsedItemsComboBox1
        Me.BarEditItem1.Id = 49
        Me.BarEditItem1.Name = "BarEditItem1"
        SuperToolTip35.FixedTooltipWidth = True
        ToolTipTitleItem35.Text = "Font"
        ToolTipItem35.LeftIndent = 6
        ToolTipItem35.Text = "Change the font face."
        SuperToolTip35.Items.Add(ToolTipTitleItem35)
        SuperToolTip35.Items.Add(ToolTipItem35)
        SuperToolTip35.MaxWidth = 210
        Me.BarEditItem1.SuperTip = SuperToolTip35
        Me.BarEditItem1.Width = 140
        Me.DesignRepositoryItemComboBox1.AutoHeight = False
        Me.DesignRepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DesignRepositoryItemComboBox1.Name = "DesignRepositoryItemComboBox1"
        Me.DesignRepositoryItemComboBox1.UseParentBackground = True
        Me.BarEditItem2.Edit = Me.DesignRepositoryItemComboBox1
        Me.BarEditItem2.Id = 50
        Me.BarEditItem2.Name = "BarEditItem2"
        SuperToolTip36.FixedTooltipWidth = True
        ToolTipTitleItem36.Text = "Font Size"
        ToolTipItem36.LeftIndent = 6
        ToolTipItem36.Text = "Change the font size."
        SuperToolTip36.Items.Add(ToolTipTitleItem36)
        SuperToolTip36.Items.Add(ToolTipItem36)
        SuperToolTip36.MaxWidth = 210
        Me.BarEditItem2.SuperTip = SuperToolTip36
        Me.BarDockPanelsListItem1.Caption = "Windows"
        Me.BarDockPanelsListItem1.Glyph = CType(resources.GetObject("BarDockPanelsListItem1.Glyph"), System.Drawing.Image)
        Me.BarDockPanelsListItem1.Id = 51
        Me.BarDockPanelsListItem1.LargeGlyph = CType(resources.GetObject("BarDockPanelsListItem1.LargeGlyph"), System.Drawing.Image)
        Me.BarDockPanelsListItem1.Name = "BarDockPanelsListItem1"
        Me.BarDockPanelsListItem1.ShowCustomizationItem = False
        Me.BarDockPanelsListItem1.ShowDockPanels = True
        Me.BarDockPanelsListItem1.ShowToolbars = False
        SuperToolTip37.FixedTooltipWidth = True
        ToolTipTitleItem37.Text = "Show/Hide Windows"
        ToolTipItem37.LeftIndent = 6
        ToolTipItem37.Text = "Show or hide the Tool Box, Report Explorer, Field List and Property Grid windows."
        SuperToolTip37.Items.Add(ToolTipTitleItem37)
        SuperToolTip37.Items.Add(ToolTipItem37)
        SuperToolTip37.MaxWidth = 210
        Me.BarDockPanelsListItem1.SuperTip = SuperToolTip37
        Me.ScriptsCommandBarItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.ScriptsCommandBarItem1.Caption = "Scripts"
        Me.ScriptsCommandBarItem1.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.ShowScriptsTab
        Me.ScriptsCommandBarItem1.Enabled = False
        Me.ScriptsCommandBarItem1.Glyph = CType(resources.GetObject("ScriptsCommandBarItem1.Glyph"), System.Drawing.Image)
        Me.ScriptsCommandBarItem1.Id = 52
        Me.ScriptsCommandBarItem1.LargeGlyph = CType(resources.GetObject("ScriptsCommandBarItem1.LargeGlyph"), System.Drawing.Image)
        Me.ScriptsCommandBarItem1.Name = "ScriptsCommandBarItem1"
        SuperToolTip38.FixedTooltipWidth = True
        ToolTipTitleItem38.Text = "Show/Hide Scripts"
        ToolTipItem38.LeftIndent = 6
        ToolTipItem38.Text = "Show or hide the Scripts Editor."
        SuperToolTip38.Items.Add(ToolTipTitleItem38)
        SuperToolTip38.Items.Add(ToolTipItem38)
        SuperToolTip38.MaxWidth = 210
        Me.ScriptsCommandBarItem1.SuperTip = SuperToolTip38
        Me.CommandBarItem47.Caption = "Back"
        Me.CommandBarItem47.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HtmlBackward
        Me.CommandBarItem47.Enabled = False
        Me.CommandBarItem47.Glyph = CType(resources.GetObject("CommandBarItem47.Glyph"), System.Drawing.Image)
        Me.CommandBarItem47.Id = 53
        Me.CommandBarItem47.LargeGlyph = CType(resources.GetObject("CommandBarItem47.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem47.Name = "CommandBarItem47"
        SuperToolTip39.FixedTooltipWidth = True
        ToolTipTitleItem39.Text = "Back"
        ToolTipItem39.LeftIndent = 6
        ToolTipItem39.Text = "Move back to the previous page."
        SuperToolTip39.Items.Add(ToolTipTitleItem39)
        SuperToolTip39.Items.Add(ToolTipItem39)
        SuperToolTip39.MaxWidth = 210
        Me.CommandBarItem47.SuperTip = SuperToolTip39
        Me.CommandBarItem48.Caption = "Forward"
    End Sub

End Class
