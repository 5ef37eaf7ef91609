Partial Class frmReportDesigner
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponentPart2()
        Dim superToolTip1 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem1 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem1 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip2 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem2 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem2 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip3 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem3 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem3 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip4 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem4 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem4 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip5 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem5 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem5 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip6 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem6 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem6 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip7 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem7 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem7 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip8 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem8 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem8 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip9 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem9 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem9 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip10 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem10 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem10 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip11 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem11 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem11 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip12 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem12 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem12 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip13 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem13 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem13 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip14 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem14 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem14 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip15 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem15 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem15 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip16 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem16 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem16 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip17 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem17 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem17 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip18 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem18 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem18 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip19 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem19 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem19 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip20 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem20 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem20 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip21 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem21 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem21 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip22 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem22 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem22 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip23 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem23 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem23 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip24 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem24 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem24 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip25 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem25 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem25 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip26 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem26 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem26 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip27 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem27 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem27 As New DevExpress.Utils.ToolTipItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportDesigner))
        Dim superToolTip28 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem28 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem28 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip29 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem29 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem29 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip30 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem30 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem30 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip31 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem31 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem31 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip32 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem32 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem32 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip33 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem33 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem33 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip34 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem34 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem34 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip35 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem35 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem35 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip36 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem36 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem36 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip37 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem37 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem37 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip38 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem38 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem38 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip39 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem39 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem39 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip40 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem40 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem40 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip41 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem41 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem41 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip42 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem42 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem42 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip43 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem43 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem43 As New DevExpress.Utils.ToolTipItem()
        Dim superToolTip44 As New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem44 As New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem44 As New DevExpress.Utils.ToolTipItem()
        ' 
        ' CommandBarItem53
        ' 
        superToolTip1.FixedTooltipWidth = True
        toolTipTitleItem1.Text = "Exit"
        toolTipItem1.LeftIndent = 6
        toolTipItem1.Text = "Close the report designer."
        superToolTip1.Items.Add(toolTipTitleItem1)
        superToolTip1.Items.Add(toolTipItem1)
        superToolTip1.MaxWidth = 210
        Me.CommandBarItem53.SuperTip = superToolTip1
        ' 
        ' StyleControlWhite
        ' 
        Me.StyleControlWhite.LookAndFeel.SkinName = "Office 2019 White"
        Me.StyleControlWhite.LookAndFeel.UseDefaultLookAndFeel = False
        Me.StyleControlWhite.PropertiesBar.AllowLinkLighting = False
        ' 
        ' CommandBarItem1
        ' 
        Me.CommandBarItem1.Caption = "Align to Grid"
        Me.CommandBarItem1.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignToGrid
        Me.CommandBarItem1.Enabled = False
        Me.CommandBarItem1.Id = 1
        Me.CommandBarItem1.Name = "CommandBarItem1"
        superToolTip2.FixedTooltipWidth = True
        toolTipTitleItem2.Text = "Align to Grid"
        toolTipItem2.LeftIndent = 6
        toolTipItem2.Text = "Align the positions of the selected controls to the grid."
        superToolTip2.Items.Add(toolTipTitleItem2)
        superToolTip2.Items.Add(toolTipItem2)
        superToolTip2.MaxWidth = 210
        Me.CommandBarItem1.SuperTip = superToolTip2
        ' 
        ' CommandBarItem2
        ' 
        Me.CommandBarItem2.Caption = "Align Lefts"
        Me.CommandBarItem2.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignLefts
        Me.CommandBarItem2.Enabled = False
        Me.CommandBarItem2.Id = 2
        Me.CommandBarItem2.Name = "CommandBarItem2"
        superToolTip3.FixedTooltipWidth = True
        toolTipTitleItem3.Text = "Align Lefts"
        toolTipItem3.LeftIndent = 6
        toolTipItem3.Text = "Left align the selected controls."
        superToolTip3.Items.Add(toolTipTitleItem3)
        superToolTip3.Items.Add(toolTipItem3)
        superToolTip3.MaxWidth = 210
        Me.CommandBarItem2.SuperTip = superToolTip3
        ' 
        ' CommandBarItem3
        ' 
        Me.CommandBarItem3.Caption = "Align Centers"
        Me.CommandBarItem3.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignVerticalCenters
        Me.CommandBarItem3.Enabled = False
        Me.CommandBarItem3.Id = 3
        Me.CommandBarItem3.Name = "CommandBarItem3"
        superToolTip4.FixedTooltipWidth = True
        toolTipTitleItem4.Text = "Align Centers"
        toolTipItem4.LeftIndent = 6
        toolTipItem4.Text = "Align the centers of the selected controls vertically."
        superToolTip4.Items.Add(toolTipTitleItem4)
        superToolTip4.Items.Add(toolTipItem4)
        superToolTip4.MaxWidth = 210
        Me.CommandBarItem3.SuperTip = superToolTip4
        ' 
        ' CommandBarItem4
        ' 
        Me.CommandBarItem4.Caption = "Align Rights"
        Me.CommandBarItem4.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignRights
        Me.CommandBarItem4.Enabled = False
        Me.CommandBarItem4.Id = 4
        Me.CommandBarItem4.Name = "CommandBarItem4"
        superToolTip5.FixedTooltipWidth = True
        toolTipTitleItem5.Text = "Align Rights"
        toolTipItem5.LeftIndent = 6
        toolTipItem5.Text = "Right align the selected controls."
        superToolTip5.Items.Add(toolTipTitleItem5)
        superToolTip5.Items.Add(toolTipItem5)
        superToolTip5.MaxWidth = 210
        Me.CommandBarItem4.SuperTip = superToolTip5
        ' 
        ' CommandBarItem5
        ' 
        Me.CommandBarItem5.Caption = "Align Tops"
        Me.CommandBarItem5.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignTops
        Me.CommandBarItem5.Enabled = False
        Me.CommandBarItem5.Id = 5
        Me.CommandBarItem5.Name = "CommandBarItem5"
        superToolTip6.FixedTooltipWidth = True
        toolTipTitleItem6.Text = "Align Tops"
        toolTipItem6.LeftIndent = 6
        toolTipItem6.Text = "Align the tops of the selected controls."
        superToolTip6.Items.Add(toolTipTitleItem6)
        superToolTip6.Items.Add(toolTipItem6)
        superToolTip6.MaxWidth = 210
        Me.CommandBarItem5.SuperTip = superToolTip6
        ' 
        ' CommandBarItem6
        ' 
        Me.CommandBarItem6.Caption = "Align Middles"
        Me.CommandBarItem6.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignHorizontalCenters
        Me.CommandBarItem6.Enabled = False
        Me.CommandBarItem6.Id = 6
        Me.CommandBarItem6.Name = "CommandBarItem6"
        superToolTip7.FixedTooltipWidth = True
        toolTipTitleItem7.Text = "Align Middles"
        toolTipItem7.LeftIndent = 6
        toolTipItem7.Text = "Align the centers of the selected controls horizontally."
        superToolTip7.Items.Add(toolTipTitleItem7)
        superToolTip7.Items.Add(toolTipItem7)
        superToolTip7.MaxWidth = 210
        Me.CommandBarItem6.SuperTip = superToolTip7
        ' 
        ' CommandBarItem7
        ' 
        Me.CommandBarItem7.Caption = "Align Bottoms"
        Me.CommandBarItem7.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignBottoms
        Me.CommandBarItem7.Enabled = False
        Me.CommandBarItem7.Id = 7
        Me.CommandBarItem7.Name = "CommandBarItem7"
        superToolTip8.FixedTooltipWidth = True
        toolTipTitleItem8.Text = "Align Bottoms"
        toolTipItem8.LeftIndent = 6
        toolTipItem8.Text = "Align the bottoms of the selected controls."
        superToolTip8.Items.Add(toolTipTitleItem8)
        superToolTip8.Items.Add(toolTipItem8)
        superToolTip8.MaxWidth = 210
        Me.CommandBarItem7.SuperTip = superToolTip8
        ' 
        ' CommandBarItem8
        ' 
        Me.CommandBarItem8.Caption = "Make Same Width"
        Me.CommandBarItem8.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SizeToControlWidth
        Me.CommandBarItem8.Enabled = False
        Me.CommandBarItem8.Id = 8
        Me.CommandBarItem8.Name = "CommandBarItem8"
        superToolTip9.FixedTooltipWidth = True
        toolTipTitleItem9.Text = "Make Same Width"
        toolTipItem9.LeftIndent = 6
        toolTipItem9.Text = "Make the selected controls have the same width."
        superToolTip9.Items.Add(toolTipTitleItem9)
        superToolTip9.Items.Add(toolTipItem9)
        superToolTip9.MaxWidth = 210
        Me.CommandBarItem8.SuperTip = superToolTip9
        ' 
        ' CommandBarItem9
        ' 
        Me.CommandBarItem9.Caption = "Size to Grid"
        Me.CommandBarItem9.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SizeToGrid
        Me.CommandBarItem9.Enabled = False
        Me.CommandBarItem9.Id = 9
        Me.CommandBarItem9.Name = "CommandBarItem9"
        superToolTip10.FixedTooltipWidth = True
        toolTipTitleItem10.Text = "Size to Grid"
        toolTipItem10.LeftIndent = 6
        toolTipItem10.Text = "Size the selected controls to the grid."
        superToolTip10.Items.Add(toolTipTitleItem10)
        superToolTip10.Items.Add(toolTipItem10)
        superToolTip10.MaxWidth = 210
        Me.CommandBarItem9.SuperTip = superToolTip10
        ' 
        ' CommandBarItem10
        ' 
        Me.CommandBarItem10.Caption = "Make Same Height"
        Me.CommandBarItem10.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SizeToControlHeight
        Me.CommandBarItem10.Enabled = False
        Me.CommandBarItem10.Id = 10
        Me.CommandBarItem10.Name = "CommandBarItem10"
        superToolTip11.FixedTooltipWidth = True
        toolTipTitleItem11.Text = "Make Same Height"
        toolTipItem11.LeftIndent = 6
        toolTipItem11.Text = "Make the selected controls have the same height."
        superToolTip11.Items.Add(toolTipTitleItem11)
        superToolTip11.Items.Add(toolTipItem11)
        superToolTip11.MaxWidth = 210
        Me.CommandBarItem10.SuperTip = superToolTip11
        ' 
        ' CommandBarItem11
        ' 
        Me.CommandBarItem11.Caption = "Make Same Size"
        Me.CommandBarItem11.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SizeToControl
        Me.CommandBarItem11.Enabled = False
        Me.CommandBarItem11.Id = 11
        Me.CommandBarItem11.Name = "CommandBarItem11"
        superToolTip12.FixedTooltipWidth = True
        toolTipTitleItem12.Text = "Make Same Size"
        toolTipItem12.LeftIndent = 6
        toolTipItem12.Text = "Make the selected controls have the same size."
        superToolTip12.Items.Add(toolTipTitleItem12)
        superToolTip12.Items.Add(toolTipItem12)
        superToolTip12.MaxWidth = 210
        Me.CommandBarItem11.SuperTip = superToolTip12
        ' 
        ' CommandBarItem12
        ' 
        Me.CommandBarItem12.Caption = "Make Horizontal Spacing Equal"
        Me.CommandBarItem12.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceMakeEqual
        Me.CommandBarItem12.Enabled = False
        Me.CommandBarItem12.Id = 12
        Me.CommandBarItem12.Name = "CommandBarItem12"
        superToolTip13.FixedTooltipWidth = True
        toolTipTitleItem13.Text = "Make Horizontal Spacing Equal"
        toolTipItem13.LeftIndent = 6
        toolTipItem13.Text = "Make the horizontal spacing between the selected controls equal."
        superToolTip13.Items.Add(toolTipTitleItem13)
        superToolTip13.Items.Add(toolTipItem13)
        superToolTip13.MaxWidth = 210
        Me.CommandBarItem12.SuperTip = superToolTip13
        ' 
        ' CommandBarItem13
        ' 
        Me.CommandBarItem13.Caption = "Increase Horizontal Spacing"
        Me.CommandBarItem13.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceIncrease
        Me.CommandBarItem13.Enabled = False
        Me.CommandBarItem13.Id = 13
        Me.CommandBarItem13.Name = "CommandBarItem13"
        superToolTip14.FixedTooltipWidth = True
        toolTipTitleItem14.Text = "Increase Horizontal Spacing"
        toolTipItem14.LeftIndent = 6
        toolTipItem14.Text = "Increase the horizontal spacing between the selected controls."
        superToolTip14.Items.Add(toolTipTitleItem14)
        superToolTip14.Items.Add(toolTipItem14)
        superToolTip14.MaxWidth = 210
        Me.CommandBarItem13.SuperTip = superToolTip14
        ' 
        ' CommandBarItem14
        ' 
        Me.CommandBarItem14.Caption = "Decrease Horizontal Spacing"
        Me.CommandBarItem14.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceDecrease
        Me.CommandBarItem14.Enabled = False
        Me.CommandBarItem14.Id = 14
        Me.CommandBarItem14.Name = "CommandBarItem14"
        superToolTip15.FixedTooltipWidth = True
        toolTipTitleItem15.Text = "Decrease Horizontal Spacing"
        toolTipItem15.LeftIndent = 6
        toolTipItem15.Text = "Decrease the horizontal spacing between the selected controls."
        superToolTip15.Items.Add(toolTipTitleItem15)
        superToolTip15.Items.Add(toolTipItem15)
        superToolTip15.MaxWidth = 210
        Me.CommandBarItem14.SuperTip = superToolTip15
        ' 
        ' CommandBarItem15
        ' 
        Me.CommandBarItem15.Caption = "Remove Horizontal Spacing"
        Me.CommandBarItem15.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.HorizSpaceConcatenate
        Me.CommandBarItem15.Enabled = False
        Me.CommandBarItem15.Id = 15
        Me.CommandBarItem15.Name = "CommandBarItem15"
        superToolTip16.FixedTooltipWidth = True
        toolTipTitleItem16.Text = "Remove Horizontal Spacing"
        toolTipItem16.LeftIndent = 6
        toolTipItem16.Text = "Remove the horizontal spacing between the selected controls."
        superToolTip16.Items.Add(toolTipTitleItem16)
        superToolTip16.Items.Add(toolTipItem16)
        superToolTip16.MaxWidth = 210
        Me.CommandBarItem15.SuperTip = superToolTip16
        ' 
        ' CommandBarItem16
        ' 
        Me.CommandBarItem16.Caption = "Make Vertical Spacing Equal"
        Me.CommandBarItem16.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceMakeEqual
        Me.CommandBarItem16.Enabled = False
        Me.CommandBarItem16.Id = 16
        Me.CommandBarItem16.Name = "CommandBarItem16"
        superToolTip17.FixedTooltipWidth = True
        toolTipTitleItem17.Text = "Make Vertical Spacing Equal"
        toolTipItem17.LeftIndent = 6
        toolTipItem17.Text = "Make the vertical spacing between the selected controls equal."
        superToolTip17.Items.Add(toolTipTitleItem17)
        superToolTip17.Items.Add(toolTipItem17)
        superToolTip17.MaxWidth = 210
        Me.CommandBarItem16.SuperTip = superToolTip17
        ' 
        ' CommandBarItem17
        ' 
        Me.CommandBarItem17.Caption = "Increase Vertical Spacing"
        Me.CommandBarItem17.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceIncrease
        Me.CommandBarItem17.Enabled = False
        Me.CommandBarItem17.Id = 17
        Me.CommandBarItem17.Name = "CommandBarItem17"
        superToolTip18.FixedTooltipWidth = True
        toolTipTitleItem18.Text = "Increase Vertical Spacing"
        toolTipItem18.LeftIndent = 6
        toolTipItem18.Text = "Increase the vertical spacing between the selected controls."
        superToolTip18.Items.Add(toolTipTitleItem18)
        superToolTip18.Items.Add(toolTipItem18)
        superToolTip18.MaxWidth = 210
        Me.CommandBarItem17.SuperTip = superToolTip18
        ' 
        ' CommandBarItem18
        ' 
        Me.CommandBarItem18.Caption = "Decrease Vertical Spacing"
        Me.CommandBarItem18.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceDecrease
        Me.CommandBarItem18.Enabled = False
        Me.CommandBarItem18.Id = 18
        Me.CommandBarItem18.Name = "CommandBarItem18"
        superToolTip19.FixedTooltipWidth = True
        toolTipTitleItem19.Text = "Decrease Vertical Spacing"
        toolTipItem19.LeftIndent = 6
        toolTipItem19.Text = "Decrease the vertical spacing between the selected controls."
        superToolTip19.Items.Add(toolTipTitleItem19)
        superToolTip19.Items.Add(toolTipItem19)
        superToolTip19.MaxWidth = 210
        Me.CommandBarItem18.SuperTip = superToolTip19
        ' 
        ' CommandBarItem19
        ' 
        Me.CommandBarItem19.Caption = "Remove Vertical Spacing"
        Me.CommandBarItem19.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.VertSpaceConcatenate
        Me.CommandBarItem19.Enabled = False
        Me.CommandBarItem19.Id = 19
        Me.CommandBarItem19.Name = "CommandBarItem19"
        superToolTip20.FixedTooltipWidth = True
        toolTipTitleItem20.Text = "Remove Vertical Spacing"
        toolTipItem20.LeftIndent = 6
        toolTipItem20.Text = "Remove the vertical spacing between the selected controls."
        superToolTip20.Items.Add(toolTipTitleItem20)
        superToolTip20.Items.Add(toolTipItem20)
        superToolTip20.MaxWidth = 210
        Me.CommandBarItem19.SuperTip = superToolTip20
        ' 
        ' CommandBarItem20
        ' 
        Me.CommandBarItem20.Caption = "Center Horizontally"
        Me.CommandBarItem20.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.CenterHorizontally
        Me.CommandBarItem20.Enabled = False
        Me.CommandBarItem20.Id = 20
        Me.CommandBarItem20.Name = "CommandBarItem20"
        superToolTip21.FixedTooltipWidth = True
        toolTipTitleItem21.Text = "Center Horizontally"
        toolTipItem21.LeftIndent = 6
        toolTipItem21.Text = "Horizontally center the selected controls within a band."
        superToolTip21.Items.Add(toolTipTitleItem21)
        superToolTip21.Items.Add(toolTipItem21)
        superToolTip21.MaxWidth = 210
        Me.CommandBarItem20.SuperTip = superToolTip21
        ' 
        ' CommandBarItem21
        ' 
        Me.CommandBarItem21.Caption = "Center Vetically"
        Me.CommandBarItem21.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.CenterVertically
        Me.CommandBarItem21.Enabled = False
        Me.CommandBarItem21.Id = 21
        Me.CommandBarItem21.Name = "CommandBarItem21"
        superToolTip22.FixedTooltipWidth = True
        toolTipTitleItem22.Text = "Center Vetically"
        toolTipItem22.LeftIndent = 6
        toolTipItem22.Text = "Vertically center the selected controls within a band."
        superToolTip22.Items.Add(toolTipTitleItem22)
        superToolTip22.Items.Add(toolTipItem22)
        superToolTip22.MaxWidth = 210
        Me.CommandBarItem21.SuperTip = superToolTip22
        ' 
        ' CommandBarItem22
        ' 
        Me.CommandBarItem22.Caption = "Bring to Front"
        Me.CommandBarItem22.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.BringToFront
        Me.CommandBarItem22.Enabled = False
        Me.CommandBarItem22.Id = 22
        Me.CommandBarItem22.Name = "CommandBarItem22"
        superToolTip23.FixedTooltipWidth = True
        toolTipTitleItem23.Text = "Bring to Front"
        toolTipItem23.LeftIndent = 6
        toolTipItem23.Text = "Bring the selected controls to the front."
        superToolTip23.Items.Add(toolTipTitleItem23)
        superToolTip23.Items.Add(toolTipItem23)
        superToolTip23.MaxWidth = 210
        Me.CommandBarItem22.SuperTip = superToolTip23
        ' 
        ' CommandBarItem23
        ' 
        Me.CommandBarItem23.Caption = "Send to Back"
        Me.CommandBarItem23.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SendToBack
        Me.CommandBarItem23.Enabled = False
        Me.CommandBarItem23.Id = 23
        Me.CommandBarItem23.Name = "CommandBarItem23"
        superToolTip24.FixedTooltipWidth = True
        toolTipTitleItem24.Text = "Send to Back"
        toolTipItem24.LeftIndent = 6
        toolTipItem24.Text = "Move the selected controls to the back."
        superToolTip24.Items.Add(toolTipTitleItem24)
        superToolTip24.Items.Add(toolTipItem24)
        superToolTip24.MaxWidth = 210
        Me.CommandBarItem23.SuperTip = superToolTip24
        ' 
        ' CommandBarItem24
        ' 
        Me.CommandBarItem24.Caption = "Bold"
        Me.CommandBarItem24.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Bold
        Me.CommandBarItem24.Enabled = False
        Me.CommandBarItem24.Id = 24
        Me.CommandBarItem24.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys))
        Me.CommandBarItem24.Name = "CommandBarItem24"
        superToolTip25.FixedTooltipWidth = True
        toolTipTitleItem25.Text = "Bold (Ctrl+B)"
        toolTipItem25.LeftIndent = 6
        toolTipItem25.Text = "Make the selected text bold."
        superToolTip25.Items.Add(toolTipTitleItem25)
        superToolTip25.Items.Add(toolTipItem25)
        superToolTip25.MaxWidth = 210
        Me.CommandBarItem24.SuperTip = superToolTip25
        ' 
        ' CommandBarItem25
        ' 
        Me.CommandBarItem25.Caption = "Italic"
        Me.CommandBarItem25.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Italic
        Me.CommandBarItem25.Enabled = False
        Me.CommandBarItem25.Id = 25
        Me.CommandBarItem25.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys))
        Me.CommandBarItem25.Name = "CommandBarItem25"
        superToolTip26.FixedTooltipWidth = True
        toolTipTitleItem26.Text = "Italic (Ctrl+I)"
        toolTipItem26.LeftIndent = 6
        toolTipItem26.Text = "Italicize the text."
        superToolTip26.Items.Add(toolTipTitleItem26)
        superToolTip26.Items.Add(toolTipItem26)
        superToolTip26.MaxWidth = 210
        Me.CommandBarItem25.SuperTip = superToolTip26
        ' 
        ' CommandBarItem26
        ' 
        Me.CommandBarItem26.Caption = "Underline"
        Me.CommandBarItem26.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Underline
        Me.CommandBarItem26.Enabled = False
        Me.CommandBarItem26.Id = 26
        Me.CommandBarItem26.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys))
        Me.CommandBarItem26.Name = "CommandBarItem26"
        superToolTip27.FixedTooltipWidth = True
        toolTipTitleItem27.Text = "Underline (Ctrl+U)"
        toolTipItem27.LeftIndent = 6
        toolTipItem27.Text = "Underline the selected text."
        superToolTip27.Items.Add(toolTipTitleItem27)
        superToolTip27.Items.Add(toolTipItem27)
        superToolTip27.MaxWidth = 210
        Me.CommandBarItem26.SuperTip = superToolTip27
        ' 
        ' CommandColorBarItem1
        ' 
        Me.CommandColorBarItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.CommandColorBarItem1.Caption = "Foreground Color"
        Me.CommandColorBarItem1.CloseSubMenuOnClickMode = DevExpress.Utils.DefaultBoolean.False
        Me.CommandColorBarItem1.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.ForeColor
        Me.CommandColorBarItem1.Enabled = False
        Me.CommandColorBarItem1.Id = 27
        Me.CommandColorBarItem1.ImageOptions.Image = CType(resources.GetObject("CommandColorBarItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.CommandColorBarItem1.Name = "CommandColorBarItem1"
        superToolTip28.FixedTooltipWidth = True
        toolTipTitleItem28.Text = "Foreground Color"
        toolTipItem28.LeftIndent = 6
        toolTipItem28.Text = "Change the text foreground color."
        superToolTip28.Items.Add(toolTipTitleItem28)
        superToolTip28.Items.Add(toolTipItem28)
        superToolTip28.MaxWidth = 210
        Me.CommandColorBarItem1.SuperTip = superToolTip28
        ' 
        ' CommandColorBarItem2
        ' 
        Me.CommandColorBarItem2.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.CommandColorBarItem2.Caption = "Background Color"
        Me.CommandColorBarItem2.CloseSubMenuOnClickMode = DevExpress.Utils.DefaultBoolean.False
        Me.CommandColorBarItem2.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.BackColor
        Me.CommandColorBarItem2.Enabled = False
        Me.CommandColorBarItem2.Id = 28
        Me.CommandColorBarItem2.ImageOptions.Image = CType(resources.GetObject("CommandColorBarItem2.ImageOptions.Image"), System.Drawing.Image)
        Me.CommandColorBarItem2.Name = "CommandColorBarItem2"
        superToolTip29.FixedTooltipWidth = True
        toolTipTitleItem29.Text = "Background Color"
        toolTipItem29.LeftIndent = 6
        toolTipItem29.Text = "Change the text background color."
        superToolTip29.Items.Add(toolTipTitleItem29)
        superToolTip29.Items.Add(toolTipItem29)
        superToolTip29.MaxWidth = 210
        Me.CommandColorBarItem2.SuperTip = superToolTip29
        ' 
        ' CommandBarItem27
        ' 
        Me.CommandBarItem27.Caption = "Align Text Left"
        Me.CommandBarItem27.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignTextLeft
        Me.CommandBarItem27.Enabled = False
        Me.CommandBarItem27.Id = 29
        Me.CommandBarItem27.Name = "CommandBarItem27"
        superToolTip30.FixedTooltipWidth = True
        toolTipTitleItem30.Text = "Align Text Left"
        toolTipItem30.LeftIndent = 6
        toolTipItem30.Text = "Align text to the left."
        superToolTip30.Items.Add(toolTipTitleItem30)
        superToolTip30.Items.Add(toolTipItem30)
        superToolTip30.MaxWidth = 210
        Me.CommandBarItem27.SuperTip = superToolTip30
        ' 
        ' CommandBarItem28
        ' 
        Me.CommandBarItem28.Caption = "Center Text"
        Me.CommandBarItem28.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignTextCenter
        Me.CommandBarItem28.Enabled = False
        Me.CommandBarItem28.Id = 30
        Me.CommandBarItem28.Name = "CommandBarItem28"
        superToolTip31.FixedTooltipWidth = True
        toolTipTitleItem31.Text = "Center Text"
        toolTipItem31.LeftIndent = 6
        toolTipItem31.Text = "Center text."
        superToolTip31.Items.Add(toolTipTitleItem31)
        superToolTip31.Items.Add(toolTipItem31)
        superToolTip31.MaxWidth = 210
        Me.CommandBarItem28.SuperTip = superToolTip31
        ' 
        ' CommandBarItem29
        ' 
        Me.CommandBarItem29.Caption = "Align Text Right"
        Me.CommandBarItem29.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignTextRight
        Me.CommandBarItem29.Enabled = False
        Me.CommandBarItem29.Id = 31
        Me.CommandBarItem29.Name = "CommandBarItem29"
        superToolTip32.FixedTooltipWidth = True
        toolTipTitleItem32.Text = "Align Text Right"
        toolTipItem32.LeftIndent = 6
        toolTipItem32.Text = "Align text to the right."
        superToolTip32.Items.Add(toolTipTitleItem32)
        superToolTip32.Items.Add(toolTipItem32)
        superToolTip32.MaxWidth = 210
        Me.CommandBarItem29.SuperTip = superToolTip32
        ' 
        ' CommandBarItem30
        ' 
        Me.CommandBarItem30.Caption = "Justify"
        Me.CommandBarItem30.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.AlignTextJustify
        Me.CommandBarItem30.Enabled = False
        Me.CommandBarItem30.Id = 32
        Me.CommandBarItem30.Name = "CommandBarItem30"
        superToolTip33.FixedTooltipWidth = True
        toolTipTitleItem33.Text = "Justify"
        toolTipItem33.LeftIndent = 6
        toolTipItem33.Text = "Align text to both the left and right sides, adding extra space between words as n" &
    "ecessary."
        superToolTip33.Items.Add(toolTipTitleItem33)
        superToolTip33.Items.Add(toolTipItem33)
        superToolTip33.MaxWidth = 210
        Me.CommandBarItem30.SuperTip = superToolTip33
        ' 
        ' CommandBarItem35
        ' 
        Me.CommandBarItem35.Caption = "New Report"
        Me.CommandBarItem35.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.NewReport
        Me.CommandBarItem35.Description = "Create a new blank report."
        Me.CommandBarItem35.Enabled = False
        Me.CommandBarItem35.Id = 37
        Me.CommandBarItem35.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys))
        Me.CommandBarItem35.Name = "CommandBarItem35"
        superToolTip34.FixedTooltipWidth = True
        toolTipTitleItem34.Text = "New Blank Report (Ctrl+N)"
        toolTipItem34.LeftIndent = 6
        toolTipItem34.Text = "Create a new blank report."
        superToolTip34.Items.Add(toolTipTitleItem34)
        superToolTip34.Items.Add(toolTipItem34)
        superToolTip34.MaxWidth = 210
        Me.CommandBarItem35.SuperTip = superToolTip34
        ' 
        ' CommandBarItem36
        ' 
        Me.CommandBarItem36.Caption = "New Report via Wizard..."
        Me.CommandBarItem36.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.NewReportWizard
        Me.CommandBarItem36.Description = "Launch the report wizard to create a new report."
        Me.CommandBarItem36.Enabled = False
        Me.CommandBarItem36.Id = 38
        Me.CommandBarItem36.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys))
        Me.CommandBarItem36.Name = "CommandBarItem36"
        superToolTip35.FixedTooltipWidth = True
        toolTipTitleItem35.Text = "New Report via Wizard (Ctrl+W)"
        toolTipItem35.LeftIndent = 6
        toolTipItem35.Text = "Launch the report wizard to create a new report."
        superToolTip35.Items.Add(toolTipTitleItem35)
        superToolTip35.Items.Add(toolTipItem35)
        superToolTip35.MaxWidth = 210
        Me.CommandBarItem36.SuperTip = superToolTip35
        ' 
        ' CommandBarItem37
        ' 
        Me.CommandBarItem37.Caption = "Save"
        Me.CommandBarItem37.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SaveFile
        Me.CommandBarItem37.Description = "Save the current report."
        Me.CommandBarItem37.Enabled = False
        Me.CommandBarItem37.Id = 39
        Me.CommandBarItem37.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys))
        Me.CommandBarItem37.Name = "CommandBarItem37"
        superToolTip36.FixedTooltipWidth = True
        toolTipTitleItem36.Text = "Save Report (Ctrl+S)"
        toolTipItem36.LeftIndent = 6
        toolTipItem36.Text = "Save the current report."
        superToolTip36.Items.Add(toolTipTitleItem36)
        superToolTip36.Items.Add(toolTipItem36)
        superToolTip36.MaxWidth = 210
        Me.CommandBarItem37.SuperTip = superToolTip36
        ' 
        ' CommandBarItem38
        ' 
        Me.CommandBarItem38.Caption = "Duplicate..."
        Me.CommandBarItem38.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.SaveFileAs
        Me.CommandBarItem38.Description = "Duplicate the selected report."
        Me.CommandBarItem38.Enabled = False
        Me.CommandBarItem38.Id = 40
        Me.CommandBarItem38.Name = "CommandBarItem38"
        superToolTip37.FixedTooltipWidth = True
        toolTipTitleItem37.Text = "Save Report As"
        toolTipItem37.LeftIndent = 6
        toolTipItem37.Text = "Save the current report with a new name."
        superToolTip37.Items.Add(toolTipTitleItem37)
        superToolTip37.Items.Add(toolTipItem37)
        superToolTip37.MaxWidth = 210
        Me.CommandBarItem38.SuperTip = superToolTip37
        ' 
        ' CommandBarItem39
        ' 
        Me.CommandBarItem39.Caption = "Cut"
        Me.CommandBarItem39.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Cut
        Me.CommandBarItem39.Enabled = False
        Me.CommandBarItem39.Id = 41
        Me.CommandBarItem39.ImageOptions.Image = CType(resources.GetObject("CommandBarItem39.ImageOptions.Image"), System.Drawing.Image)
        Me.CommandBarItem39.ImageOptions.LargeImage = CType(resources.GetObject("CommandBarItem39.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.CommandBarItem39.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys))
        Me.CommandBarItem39.Name = "CommandBarItem39"
        superToolTip38.FixedTooltipWidth = True
        toolTipTitleItem38.Text = "Cut (Ctrl+X)"
        toolTipItem38.LeftIndent = 6
        toolTipItem38.Text = "Cut the selected controls from the report and put them on the Clipboard."
        superToolTip38.Items.Add(toolTipTitleItem38)
        superToolTip38.Items.Add(toolTipItem38)
        superToolTip38.MaxWidth = 210
        Me.CommandBarItem39.SuperTip = superToolTip38
        ' 
        ' CommandBarItem40
        ' 
        Me.CommandBarItem40.Caption = "Copy"
        Me.CommandBarItem40.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Copy
        Me.CommandBarItem40.Enabled = False
        Me.CommandBarItem40.Id = 42
        Me.CommandBarItem40.ImageOptions.Image = CType(resources.GetObject("CommandBarItem40.ImageOptions.Image"), System.Drawing.Image)
        Me.CommandBarItem40.ImageOptions.LargeImage = CType(resources.GetObject("CommandBarItem40.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.CommandBarItem40.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys))
        Me.CommandBarItem40.Name = "CommandBarItem40"
        superToolTip39.FixedTooltipWidth = True
        toolTipTitleItem39.Text = "Copy (Ctrl+C)"
        toolTipItem39.LeftIndent = 6
        toolTipItem39.Text = "Copy the selected controls and put them on the Clipboard."
        superToolTip39.Items.Add(toolTipTitleItem39)
        superToolTip39.Items.Add(toolTipItem39)
        superToolTip39.MaxWidth = 210
        Me.CommandBarItem40.SuperTip = superToolTip39
        ' 
        ' CommandBarItem41
        ' 
        Me.CommandBarItem41.Caption = "Paste"
        Me.CommandBarItem41.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Paste
        Me.CommandBarItem41.Enabled = False
        Me.CommandBarItem41.Id = 43
        Me.CommandBarItem41.ImageOptions.Image = CType(resources.GetObject("CommandBarItem41.ImageOptions.Image"), System.Drawing.Image)
        Me.CommandBarItem41.ImageOptions.LargeImage = CType(resources.GetObject("CommandBarItem41.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.CommandBarItem41.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys))
        Me.CommandBarItem41.Name = "CommandBarItem41"
        superToolTip40.FixedTooltipWidth = True
        toolTipTitleItem40.Text = "Paste (Ctrl+V)"
        toolTipItem40.LeftIndent = 6
        toolTipItem40.Text = "Paste the contents of the Clipboard."
        superToolTip40.Items.Add(toolTipTitleItem40)
        superToolTip40.Items.Add(toolTipItem40)
        superToolTip40.MaxWidth = 210
        Me.CommandBarItem41.SuperTip = superToolTip40
        ' 
        ' CommandBarItem42
        ' 
        Me.CommandBarItem42.Caption = "Undo"
        Me.CommandBarItem42.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Undo
        Me.CommandBarItem42.Enabled = False
        Me.CommandBarItem42.Id = 44
        Me.CommandBarItem42.ImageOptions.Image = CType(resources.GetObject("CommandBarItem42.ImageOptions.Image"), System.Drawing.Image)
        Me.CommandBarItem42.ImageOptions.LargeImage = CType(resources.GetObject("CommandBarItem42.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.CommandBarItem42.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys))
        Me.CommandBarItem42.Name = "CommandBarItem42"
        Me.CommandBarItem42.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        superToolTip41.FixedTooltipWidth = True
        toolTipTitleItem41.Text = "Undo (Ctrl+Z)"
        toolTipItem41.LeftIndent = 6
        toolTipItem41.Text = "Undo the last operation."
        superToolTip41.Items.Add(toolTipTitleItem41)
        superToolTip41.Items.Add(toolTipItem41)
        superToolTip41.MaxWidth = 210
        Me.CommandBarItem42.SuperTip = superToolTip41
        ' 
        ' CommandBarItem43
        ' 
        Me.CommandBarItem43.Caption = "Redo"
        Me.CommandBarItem43.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Redo
        Me.CommandBarItem43.Enabled = False
        Me.CommandBarItem43.Id = 45
        Me.CommandBarItem43.ImageOptions.Image = CType(resources.GetObject("CommandBarItem43.ImageOptions.Image"), System.Drawing.Image)
        Me.CommandBarItem43.ImageOptions.LargeImage = CType(resources.GetObject("CommandBarItem43.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.CommandBarItem43.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys))
        Me.CommandBarItem43.Name = "CommandBarItem43"
        Me.CommandBarItem43.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        superToolTip42.FixedTooltipWidth = True
        toolTipTitleItem42.Text = "Redo (Ctrl+Y)"
        toolTipItem42.LeftIndent = 6
        toolTipItem42.Text = "Redo the last operation."
        superToolTip42.Items.Add(toolTipTitleItem42)
        superToolTip42.Items.Add(toolTipItem42)
        superToolTip42.MaxWidth = 210
        Me.CommandBarItem43.SuperTip = superToolTip42
        ' 
        ' CommandBarItem44
        ' 
        Me.CommandBarItem44.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.CommandBarItem44.Caption = "Zoom"
        Me.CommandBarItem44.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.Zoom
        Me.CommandBarItem44.Enabled = False
        Me.CommandBarItem44.Id = 46
        Me.CommandBarItem44.Name = "CommandBarItem44"
        Me.CommandBarItem44.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        superToolTip43.FixedTooltipWidth = True
        toolTipTitleItem43.Text = "Zoom"
        toolTipItem43.LeftIndent = 6
        toolTipItem43.Text = "Change the zoom level of the document designer."
        superToolTip43.Items.Add(toolTipTitleItem43)
        superToolTip43.Items.Add(toolTipItem43)
        superToolTip43.MaxWidth = 210
        Me.CommandBarItem44.SuperTip = superToolTip43
        ' 
        ' CommandBarItem45
        ' 
        Me.CommandBarItem45.Caption = "Zoom In"
        Me.CommandBarItem45.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.ZoomIn
        Me.CommandBarItem45.Enabled = False
        Me.CommandBarItem45.Id = 47
        Me.CommandBarItem45.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Add), System.Windows.Forms.Keys))
        Me.CommandBarItem45.Name = "CommandBarItem45"
        Me.CommandBarItem45.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        superToolTip44.FixedTooltipWidth = True
        toolTipTitleItem44.Text = "Zoom In (Ctrl+Add) (Ctrl+Num +) (Ctrl+Add)"
        toolTipItem44.LeftIndent = 6
        toolTipItem44.Text = "Zoom in to get a close-up view of the report."
        superToolTip44.Items.Add(toolTipTitleItem44)
        superToolTip44.Items.Add(toolTipItem44)
        superToolTip44.MaxWidth = 210
        Me.CommandBarItem45.SuperTip = superToolTip44
        ' 
        ' CommandBarItem46
        ' 
        Me.CommandBarItem46.Caption = "Zoom Out"
        Me.CommandBarItem46.Command = DevExpress.XtraReports.UserDesigner.ReportCommand.ZoomOut
        Me.CommandBarItem46.Enabled = False
        Me.CommandBarItem46.Id = 48
        Me.CommandBarItem46.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Subtract), System.Windows.Forms.Keys))
        Me.CommandBarItem46.Name = "CommandBarItem46"
        Me.CommandBarItem46.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
    End Sub

End Class
