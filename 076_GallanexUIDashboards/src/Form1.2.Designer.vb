Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim SuperToolTip49 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem49 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem49 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip50 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem50 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem50 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip51 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem51 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem51 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip52 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem52 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem52 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip53 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem53 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem53 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip54 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem54 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem54 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip55 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem55 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem55 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip56 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem56 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem56 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip57 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem57 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem57 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip58 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem58 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem58 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip59 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem59 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem59 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip60 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem60 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem60 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip61 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem61 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem61 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip62 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem62 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem62 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip63 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem63 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem63 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip64 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem64 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem64 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip65 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem65 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem65 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip66 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem66 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem66 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip67 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem67 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem67 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip68 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem68 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem68 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip69 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem69 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem69 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip70 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem70 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem70 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip71 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem71 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem71 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim SuperToolTip72 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem72 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem72 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Me.CommandBarItem48.Command = CType(119, DevExpress.XtraReports.UserDesigner.ReportCommand)
        Me.CommandBarItem48.Enabled = False
        Me.CommandBarItem48.Glyph = CType(resources.GetObject("CommandBarItem48.Glyph"), System.Drawing.Image)
        Me.CommandBarItem48.Id = 54
        Me.CommandBarItem48.LargeGlyph = CType(resources.GetObject("CommandBarItem48.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem48.Name = "CommandBarItem48"
        SuperToolTip49.FixedTooltipWidth = True
        ToolTipTitleItem49.Text = "Forward"
        ToolTipItem49.LeftIndent = 6
        ToolTipItem49.Text = "Move forward to the next page."
        SuperToolTip49.Items.Add(ToolTipTitleItem49)
        SuperToolTip49.Items.Add(ToolTipItem49)
        SuperToolTip49.MaxWidth = 210
        Me.CommandBarItem48.SuperTip = SuperToolTip49
        Me.CommandBarItem49.Caption = "Home"
        Me.CommandBarItem49.Command = CType(120, DevExpress.XtraReports.UserDesigner.ReportCommand)
        Me.CommandBarItem49.Enabled = False
        Me.CommandBarItem49.Glyph = CType(resources.GetObject("CommandBarItem49.Glyph"), System.Drawing.Image)
        Me.CommandBarItem49.Id = 55
        Me.CommandBarItem49.LargeGlyph = CType(resources.GetObject("CommandBarItem49.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem49.Name = "CommandBarItem49"
        SuperToolTip50.FixedTooltipWidth = True
        ToolTipTitleItem50.Text = "Home"
        ToolTipItem50.LeftIndent = 6
        ToolTipItem50.Text = "Display the home page."
        SuperToolTip50.Items.Add(ToolTipTitleItem50)
        SuperToolTip50.Items.Add(ToolTipItem50)
        SuperToolTip50.MaxWidth = 210
        Me.CommandBarItem49.SuperTip = SuperToolTip50
        Me.CommandBarItem50.Caption = "Refresh"
        Me.CommandBarItem50.Command = CType(117, DevExpress.XtraReports.UserDesigner.ReportCommand)
        Me.CommandBarItem50.Enabled = False
        Me.CommandBarItem50.Glyph = CType(resources.GetObject("CommandBarItem50.Glyph"), System.Drawing.Image)
        Me.CommandBarItem50.Id = 56
        Me.CommandBarItem50.LargeGlyph = CType(resources.GetObject("CommandBarItem50.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem50.Name = "CommandBarItem50"
        SuperToolTip51.FixedTooltipWidth = True
        ToolTipTitleItem51.Text = "Refresh"
        ToolTipItem51.LeftIndent = 6
        ToolTipItem51.Text = "Refresh this page."
        SuperToolTip51.Items.Add(ToolTipTitleItem51)
        SuperToolTip51.Items.Add(ToolTipItem51)
        SuperToolTip51.MaxWidth = 210
        Me.CommandBarItem50.SuperTip = SuperToolTip51
        Me.CommandBarItem51.Caption = "Find"
        Me.CommandBarItem51.Command = CType(121, DevExpress.XtraReports.UserDesigner.ReportCommand)
        Me.CommandBarItem51.Enabled = False
        Me.CommandBarItem51.Glyph = CType(resources.GetObject("CommandBarItem51.Glyph"), System.Drawing.Image)
        Me.CommandBarItem51.Id = 57
        Me.CommandBarItem51.LargeGlyph = CType(resources.GetObject("CommandBarItem51.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem51.Name = "CommandBarItem51"
        SuperToolTip52.FixedTooltipWidth = True
        ToolTipTitleItem52.Text = "Find"
        ToolTipItem52.LeftIndent = 6
        ToolTipItem52.Text = "Find the text on this page."
        SuperToolTip52.Items.Add(ToolTipTitleItem52)
        SuperToolTip52.Items.Add(ToolTipItem52)
        SuperToolTip52.MaxWidth = 210
        Me.CommandBarItem51.SuperTip = SuperToolTip52
        Me.CommandBarItem52.Caption = "Close"
        Me.CommandBarItem52.Command = CType(21, DevExpress.XtraReports.UserDesigner.ReportCommand)
        Me.CommandBarItem52.Enabled = False
        Me.CommandBarItem52.Id = 58
        Me.CommandBarItem52.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys))
        Me.CommandBarItem52.Name = "CommandBarItem52"
        SuperToolTip53.FixedTooltipWidth = True
        ToolTipTitleItem53.Text = "Close (Ctrl+F4)"
        ToolTipItem53.LeftIndent = 6
        ToolTipItem53.Text = "Close the current report."
        SuperToolTip53.Items.Add(ToolTipTitleItem53)
        SuperToolTip53.Items.Add(ToolTipItem53)
        SuperToolTip53.MaxWidth = 210
        Me.CommandBarItem52.SuperTip = SuperToolTip53
        Me.CommandBarItem53.Caption = "Exit"
        Me.CommandBarItem53.Command = CType(7, DevExpress.XtraReports.UserDesigner.ReportCommand)
        Me.CommandBarItem53.Glyph = CType(resources.GetObject("CommandBarItem53.Glyph"), System.Drawing.Image)
        Me.CommandBarItem53.Id = 59
        Me.CommandBarItem53.LargeGlyph = CType(resources.GetObject("CommandBarItem53.LargeGlyph"), System.Drawing.Image)
        Me.CommandBarItem53.Name = "CommandBarItem53"
        SuperToolTip54.FixedTooltipWidth = True
        ToolTipTitleItem54.Text = "Exit"
        ToolTipItem54.LeftIndent = 6
        ToolTipItem54.Text = "Close the report designer."
        SuperToolTip54.Items.Add(ToolTipTitleItem54)
        SuperToolTip54.Items.Add(ToolTipItem54)
        SuperToolTip54.MaxWidth = 210
        Me.CommandBarItem53.SuperTip = SuperToolTip54
        Me.ApplicationMenu1.ItemLinks.Add(Me.CommandBarItem31)
        Me.ApplicationMenu1.ItemLinks.Add(Me.CommandBarItem34)
        Me.ApplicationMenu1.ItemLinks.Add(Me.CommandBarItem32)
        Me.ApplicationMenu1.ItemLinks.Add(Me.CommandBarItem33)
        Me.ApplicationMenu1.ItemLinks.Add(Me.CommandBarItem52, True)
        Me.ApplicationMenu1.ItemLinks.Add(Me.CommandBarItem53, True)
        Me.ApplicationMenu1.Name = "ApplicationMenu1"
        Me.ApplicationMenu1.Ribbon = Me.RibbonControl1
        Me.ApplicationMenu1.ShowRightPane = True
        Me.XrDesignRibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.XrDesignRibbonPageGroup1, Me.XrDesignRibbonPageGroup2, Me.XrDesignRibbonPageGroup3, Me.XrDesignRibbonPageGroup4, Me.XrDesignRibbonPageGroup5, Me.XrDesignRibbonPageGroup6, Me.XrDesignRibbonPageGroup7, Me.XrDesignRibbonPageGroup8})
        Me.XrDesignRibbonPage1.Name = "XrDesignRibbonPage1"
        Me.XrDesignRibbonPage1.Text = "Report Designer"
        Me.XrDesignRibbonPageGroup1.Glyph = CType(resources.GetObject("XrDesignRibbonPageGroup1.Glyph"), System.Drawing.Image)
        Me.XrDesignRibbonPageGroup1.ItemLinks.Add(Me.CommandBarItem31)
        Me.XrDesignRibbonPageGroup1.ItemLinks.Add(Me.CommandBarItem34)
        Me.XrDesignRibbonPageGroup1.ItemLinks.Add(Me.CommandBarItem32)
        Me.XrDesignRibbonPageGroup1.ItemLinks.Add(Me.CommandBarItem33)
        Me.XrDesignRibbonPageGroup1.Kind = CType(0, DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind)
        Me.XrDesignRibbonPageGroup1.Name = "XrDesignRibbonPageGroup1"
        Me.XrDesignRibbonPageGroup1.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup1.Text = "Report"
        Me.XrDesignRibbonPageGroup2.Glyph = CType(resources.GetObject("XrDesignRibbonPageGroup2.Glyph"), System.Drawing.Image)
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem39)
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem40)
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem41)
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem42, True)
        Me.XrDesignRibbonPageGroup2.ItemLinks.Add(Me.CommandBarItem43)
        Me.XrDesignRibbonPageGroup2.Kind = CType(1, DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind)
        Me.XrDesignRibbonPageGroup2.Name = "XrDesignRibbonPageGroup2"
        Me.XrDesignRibbonPageGroup2.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup2.Text = "Edit"
        Me.XrDesignRibbonPageGroup3.Glyph = CType(resources.GetObject("XrDesignRibbonPageGroup3.Glyph"), System.Drawing.Image)
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.BarEditItem1, False, "", "", True)
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.XrDesignBarButtonGroup1)
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.BarEditItem2, False, "", "", True)
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.XrDesignBarButtonGroup2)
        Me.XrDesignRibbonPageGroup3.ItemLinks.Add(Me.XrDesignBarButtonGroup3)
        Me.XrDesignRibbonPageGroup3.Kind = CType(2, DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind)
        Me.XrDesignRibbonPageGroup3.Name = "XrDesignRibbonPageGroup3"
        Me.XrDesignRibbonPageGroup3.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup3.Text = "Font"
        Me.XrDesignBarButtonGroup1.Id = 60
        Me.XrDesignBarButtonGroup1.ItemLinks.Add(Me.CommandColorBarItem2)
        Me.XrDesignBarButtonGroup1.ItemLinks.Add(Me.CommandColorBarItem1)
        Me.XrDesignBarButtonGroup1.Name = "XrDesignBarButtonGroup1"
        Me.XrDesignBarButtonGroup2.Id = 61
        Me.XrDesignBarButtonGroup2.ItemLinks.Add(Me.CommandBarItem24)
        Me.XrDesignBarButtonGroup2.ItemLinks.Add(Me.CommandBarItem25)
        Me.XrDesignBarButtonGroup2.ItemLinks.Add(Me.CommandBarItem26)
        Me.XrDesignBarButtonGroup2.Name = "XrDesignBarButtonGroup2"
        Me.XrDesignBarButtonGroup3.Id = 62
        Me.XrDesignBarButtonGroup3.ItemLinks.Add(Me.CommandBarItem27)
        Me.XrDesignBarButtonGroup3.ItemLinks.Add(Me.CommandBarItem28)
        Me.XrDesignBarButtonGroup3.ItemLinks.Add(Me.CommandBarItem29)
        Me.XrDesignBarButtonGroup3.ItemLinks.Add(Me.CommandBarItem30)
        Me.XrDesignBarButtonGroup3.Name = "XrDesignBarButtonGroup3"
        Me.XrDesignRibbonPageGroup4.Glyph = CType(resources.GetObject("XrDesignRibbonPageGroup4.Glyph"), System.Drawing.Image)
        Me.XrDesignRibbonPageGroup4.ItemLinks.Add(Me.XrDesignBarButtonGroup4)
        Me.XrDesignRibbonPageGroup4.ItemLinks.Add(Me.XrDesignBarButtonGroup5)
        Me.XrDesignRibbonPageGroup4.Kind = CType(3, DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind)
        Me.XrDesignRibbonPageGroup4.Name = "XrDesignRibbonPageGroup4"
        Me.XrDesignRibbonPageGroup4.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup4.Text = "Alignment"
        Me.XrDesignBarButtonGroup4.Id = 63
        Me.XrDesignBarButtonGroup4.ItemLinks.Add(Me.CommandBarItem1)
        Me.XrDesignBarButtonGroup4.ItemLinks.Add(Me.CommandBarItem2)
        Me.XrDesignBarButtonGroup4.ItemLinks.Add(Me.CommandBarItem3)
        Me.XrDesignBarButtonGroup4.ItemLinks.Add(Me.CommandBarItem4)
        Me.XrDesignBarButtonGroup4.Name = "XrDesignBarButtonGroup4"
        Me.XrDesignBarButtonGroup5.Id = 64
        Me.XrDesignBarButtonGroup5.ItemLinks.Add(Me.CommandBarItem5)
        Me.XrDesignBarButtonGroup5.ItemLinks.Add(Me.CommandBarItem6)
        Me.XrDesignBarButtonGroup5.ItemLinks.Add(Me.CommandBarItem7)
        Me.XrDesignBarButtonGroup5.Name = "XrDesignBarButtonGroup5"
        Me.XrDesignRibbonPageGroup5.Glyph = CType(resources.GetObject("XrDesignRibbonPageGroup5.Glyph"), System.Drawing.Image)
        Me.XrDesignRibbonPageGroup5.ItemLinks.Add(Me.XrDesignBarButtonGroup6)
        Me.XrDesignRibbonPageGroup5.ItemLinks.Add(Me.XrDesignBarButtonGroup7)
        Me.XrDesignRibbonPageGroup5.ItemLinks.Add(Me.XrDesignBarButtonGroup8)
        Me.XrDesignRibbonPageGroup5.ItemLinks.Add(Me.XrDesignBarButtonGroup9)
        Me.XrDesignRibbonPageGroup5.Kind = CType(4, DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind)
        Me.XrDesignRibbonPageGroup5.Name = "XrDesignRibbonPageGroup5"
        Me.XrDesignRibbonPageGroup5.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup5.Text = "Layout"
        Me.XrDesignBarButtonGroup6.Id = 65
        Me.XrDesignBarButtonGroup6.ItemLinks.Add(Me.CommandBarItem9)
        Me.XrDesignBarButtonGroup6.ItemLinks.Add(Me.CommandBarItem8)
        Me.XrDesignBarButtonGroup6.ItemLinks.Add(Me.CommandBarItem10)
        Me.XrDesignBarButtonGroup6.ItemLinks.Add(Me.CommandBarItem11)
        Me.XrDesignBarButtonGroup6.Name = "XrDesignBarButtonGroup6"
        Me.XrDesignBarButtonGroup7.Id = 66
        Me.XrDesignBarButtonGroup7.ItemLinks.Add(Me.CommandBarItem12)
        Me.XrDesignBarButtonGroup7.ItemLinks.Add(Me.CommandBarItem13)
        Me.XrDesignBarButtonGroup7.ItemLinks.Add(Me.CommandBarItem14)
        Me.XrDesignBarButtonGroup7.ItemLinks.Add(Me.CommandBarItem15)
        Me.XrDesignBarButtonGroup7.Name = "XrDesignBarButtonGroup7"
        Me.XrDesignBarButtonGroup8.Id = 67
        Me.XrDesignBarButtonGroup8.ItemLinks.Add(Me.CommandBarItem16)
        Me.XrDesignBarButtonGroup8.ItemLinks.Add(Me.CommandBarItem17)
        Me.XrDesignBarButtonGroup8.ItemLinks.Add(Me.CommandBarItem18)
        Me.XrDesignBarButtonGroup8.ItemLinks.Add(Me.CommandBarItem19)
        Me.XrDesignBarButtonGroup8.Name = "XrDesignBarButtonGroup8"
        Me.XrDesignBarButtonGroup9.Id = 68
        Me.XrDesignBarButtonGroup9.ItemLinks.Add(Me.CommandBarItem20)
        Me.XrDesignBarButtonGroup9.ItemLinks.Add(Me.CommandBarItem21)
        Me.XrDesignBarButtonGroup9.ItemLinks.Add(Me.CommandBarItem22)
        Me.XrDesignBarButtonGroup9.ItemLinks.Add(Me.CommandBarItem23)
        Me.XrDesignBarButtonGroup9.Name = "XrDesignBarButtonGroup9"
        Me.XrDesignRibbonPageGroup6.Glyph = CType(resources.GetObject("XrDesignRibbonPageGroup6.Glyph"), System.Drawing.Image)
        Me.XrDesignRibbonPageGroup6.ItemLinks.Add(Me.CommandBarItem46)
        Me.XrDesignRibbonPageGroup6.ItemLinks.Add(Me.CommandBarItem44)
        Me.XrDesignRibbonPageGroup6.ItemLinks.Add(Me.CommandBarItem45)
        Me.XrDesignRibbonPageGroup6.Kind = CType(5, DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind)
        Me.XrDesignRibbonPageGroup6.Name = "XrDesignRibbonPageGroup6"
        Me.XrDesignRibbonPageGroup6.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup6.Text = "Zoom"
        Me.XrDesignRibbonPageGroup7.Glyph = CType(resources.GetObject("XrDesignRibbonPageGroup7.Glyph"), System.Drawing.Image)
        Me.XrDesignRibbonPageGroup7.ItemLinks.Add(Me.BarDockPanelsListItem1)
        Me.XrDesignRibbonPageGroup7.Kind = CType(6, DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind)
        Me.XrDesignRibbonPageGroup7.Name = "XrDesignRibbonPageGroup7"
        Me.XrDesignRibbonPageGroup7.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup7.Text = "View"
        Me.XrDesignRibbonPageGroup8.Glyph = CType(resources.GetObject("XrDesignRibbonPageGroup8.Glyph"), System.Drawing.Image)
        Me.XrDesignRibbonPageGroup8.ItemLinks.Add(Me.ScriptsCommandBarItem1)
        Me.XrDesignRibbonPageGroup8.Kind = CType(7, DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind)
        Me.XrDesignRibbonPageGroup8.Name = "XrDesignRibbonPageGroup8"
        Me.XrDesignRibbonPageGroup8.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup8.Text = "Scripts"
        Me.XrHtmlRibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.XrDesignRibbonPageGroup9})
        Me.XrHtmlRibbonPage1.Name = "XrHtmlRibbonPage1"
        Me.XrHtmlRibbonPage1.Text = "HTML View"
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem47)
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem48)
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem49, True)
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem50)
        Me.XrDesignRibbonPageGroup9.ItemLinks.Add(Me.CommandBarItem51, True)
        Me.XrDesignRibbonPageGroup9.Kind = CType(8, DevExpress.XtraReports.UserDesigner.XRDesignRibbonPageGroupKind)
        Me.XrDesignRibbonPageGroup9.Name = "XrDesignRibbonPageGroup9"
        Me.XrDesignRibbonPageGroup9.ShowCaptionButton = False
        Me.XrDesignRibbonPageGroup9.Text = "Navigation"
        Me.PrintPreviewBarItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem1.Caption = "Bookmarks"
        Me.PrintPreviewBarItem1.Command = DevExpress.XtraPrinting.PrintingSystemCommand.DocumentMap
        Me.PrintPreviewBarItem1.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem1.Enabled = False
        Me.PrintPreviewBarItem1.Glyph = CType(resources.GetObject("PrintPreviewBarItem1.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem1.Id = 69
        Me.PrintPreviewBarItem1.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem1.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem1.Name = "PrintPreviewBarItem1"
        SuperToolTip55.FixedTooltipWidth = True
        ToolTipTitleItem55.Text = "Document Map"
        ToolTipItem55.LeftIndent = 6
        ToolTipItem55.Text = "Open the Document Map, which allows you to navigate through a structural view of" & _
            " the document."
        SuperToolTip55.Items.Add(ToolTipTitleItem55)
        SuperToolTip55.Items.Add(ToolTipItem55)
        SuperToolTip55.MaxWidth = 210
        Me.PrintPreviewBarItem1.SuperTip = SuperToolTip55
        Me.PrintPreviewBarItem2.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem2.Caption = "Parameters"
        Me.PrintPreviewBarItem2.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Parameters
        Me.PrintPreviewBarItem2.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem2.Enabled = False
        Me.PrintPreviewBarItem2.Glyph = CType(resources.GetObject("PrintPreviewBarItem2.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem2.Id = 70
        Me.PrintPreviewBarItem2.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem2.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem2.Name = "PrintPreviewBarItem2"
        SuperToolTip56.FixedTooltipWidth = True
        ToolTipTitleItem56.Text = "Parameters"
        ToolTipItem56.LeftIndent = 6
        ToolTipItem56.Text = "Open the Parameters pane, which allows you to enter values for report parameters." & _
            ""
        SuperToolTip56.Items.Add(ToolTipTitleItem56)
        SuperToolTip56.Items.Add(ToolTipItem56)
        SuperToolTip56.MaxWidth = 210
        Me.PrintPreviewBarItem2.SuperTip = SuperToolTip56
        Me.PrintPreviewBarItem3.Caption = "Find"
        Me.PrintPreviewBarItem3.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Find
        Me.PrintPreviewBarItem3.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem3.Enabled = False
        Me.PrintPreviewBarItem3.Glyph = CType(resources.GetObject("PrintPreviewBarItem3.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem3.Id = 71
        Me.PrintPreviewBarItem3.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem3.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem3.Name = "PrintPreviewBarItem3"
        SuperToolTip57.FixedTooltipWidth = True
        ToolTipTitleItem57.Text = "Find"
        ToolTipItem57.LeftIndent = 6
        ToolTipItem57.Text = "Show the Find dialog to find text in the document."
        SuperToolTip57.Items.Add(ToolTipTitleItem57)
        SuperToolTip57.Items.Add(ToolTipItem57)
        SuperToolTip57.MaxWidth = 210
        Me.PrintPreviewBarItem3.SuperTip = SuperToolTip57
        Me.PrintPreviewBarItem4.Caption = "Options"
        Me.PrintPreviewBarItem4.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Customize
        Me.PrintPreviewBarItem4.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem4.Enabled = False
        Me.PrintPreviewBarItem4.Glyph = CType(resources.GetObject("PrintPreviewBarItem4.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem4.Id = 72
        Me.PrintPreviewBarItem4.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem4.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem4.Name = "PrintPreviewBarItem4"
        SuperToolTip58.FixedTooltipWidth = True
        ToolTipTitleItem58.Text = "Options"
        ToolTipItem58.LeftIndent = 6
        ToolTipItem58.Text = "Open the Print Options dialog, in which you can change printing options."
        SuperToolTip58.Items.Add(ToolTipTitleItem58)
        SuperToolTip58.Items.Add(ToolTipItem58)
        SuperToolTip58.MaxWidth = 210
        Me.PrintPreviewBarItem4.SuperTip = SuperToolTip58
        Me.PrintPreviewBarItem5.Caption = "Print"
        Me.PrintPreviewBarItem5.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Print
        Me.PrintPreviewBarItem5.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem5.Enabled = False
        Me.PrintPreviewBarItem5.Glyph = CType(resources.GetObject("PrintPreviewBarItem5.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem5.Id = 73
        Me.PrintPreviewBarItem5.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem5.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem5.Name = "PrintPreviewBarItem5"
        SuperToolTip59.FixedTooltipWidth = True
        ToolTipTitleItem59.Text = "Print (Ctrl+P)"
        ToolTipItem59.LeftIndent = 6
        ToolTipItem59.Text = "Select a printer, number of copies and other printing options before printing."
        SuperToolTip59.Items.Add(ToolTipTitleItem59)
        SuperToolTip59.Items.Add(ToolTipItem59)
        SuperToolTip59.MaxWidth = 210
        Me.PrintPreviewBarItem5.SuperTip = SuperToolTip59
        Me.PrintPreviewBarItem6.Caption = "Quick Print"
        Me.PrintPreviewBarItem6.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PrintDirect
        Me.PrintPreviewBarItem6.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem6.Enabled = False
        Me.PrintPreviewBarItem6.Glyph = CType(resources.GetObject("PrintPreviewBarItem6.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem6.Id = 74
        Me.PrintPreviewBarItem6.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem6.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem6.Name = "PrintPreviewBarItem6"
        SuperToolTip60.FixedTooltipWidth = True
        ToolTipTitleItem60.Text = "Quick Print"
        ToolTipItem60.LeftIndent = 6
        ToolTipItem60.Text = "Send the document directly to the default printer without making changes."
        SuperToolTip60.Items.Add(ToolTipTitleItem60)
        SuperToolTip60.Items.Add(ToolTipItem60)
        SuperToolTip60.MaxWidth = 210
        Me.PrintPreviewBarItem6.SuperTip = SuperToolTip60
        Me.PrintPreviewBarItem7.Caption = "Custom Margins..."
        Me.PrintPreviewBarItem7.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageSetup
        Me.PrintPreviewBarItem7.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem7.Enabled = False
        Me.PrintPreviewBarItem7.Id = 75
        Me.PrintPreviewBarItem7.Name = "PrintPreviewBarItem7"
        SuperToolTip61.FixedTooltipWidth = True
        ToolTipTitleItem61.Text = "Page Setup"
        ToolTipItem61.LeftIndent = 6
        ToolTipItem61.Text = "Show the Page Setup dialog."
        SuperToolTip61.Items.Add(ToolTipTitleItem61)
        SuperToolTip61.Items.Add(ToolTipItem61)
        SuperToolTip61.MaxWidth = 210
        Me.PrintPreviewBarItem7.SuperTip = SuperToolTip61
        Me.PrintPreviewBarItem8.Caption = "Header/Footer"
        Me.PrintPreviewBarItem8.Command = DevExpress.XtraPrinting.PrintingSystemCommand.EditPageHF
        Me.PrintPreviewBarItem8.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem8.Enabled = False
        Me.PrintPreviewBarItem8.Glyph = CType(resources.GetObject("PrintPreviewBarItem8.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem8.Id = 76
        Me.PrintPreviewBarItem8.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem8.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem8.Name = "PrintPreviewBarItem8"
        SuperToolTip62.FixedTooltipWidth = True
        ToolTipTitleItem62.Text = "Header and Footer"
        ToolTipItem62.LeftIndent = 6
        ToolTipItem62.Text = "Edit the header and footer of the document."
        SuperToolTip62.Items.Add(ToolTipTitleItem62)
        SuperToolTip62.Items.Add(ToolTipItem62)
        SuperToolTip62.MaxWidth = 210
        Me.PrintPreviewBarItem8.SuperTip = SuperToolTip62
        Me.PrintPreviewBarItem9.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem9.Caption = "Scale"
        Me.PrintPreviewBarItem9.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Scale
        Me.PrintPreviewBarItem9.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem9.Enabled = False
        Me.PrintPreviewBarItem9.Glyph = CType(resources.GetObject("PrintPreviewBarItem9.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem9.Id = 77
        Me.PrintPreviewBarItem9.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem9.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem9.Name = "PrintPreviewBarItem9"
        SuperToolTip63.FixedTooltipWidth = True
        ToolTipTitleItem63.Text = "Scale"
        ToolTipItem63.LeftIndent = 6
        ToolTipItem63.Text = "Stretch or shrink the printed output to a percentage of its actual size."
        SuperToolTip63.Items.Add(ToolTipTitleItem63)
        SuperToolTip63.Items.Add(ToolTipItem63)
        SuperToolTip63.MaxWidth = 210
        Me.PrintPreviewBarItem9.SuperTip = SuperToolTip63
        Me.PrintPreviewBarItem10.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem10.Caption = "Pointer"
        Me.PrintPreviewBarItem10.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Pointer
        Me.PrintPreviewBarItem10.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem10.Enabled = False
        Me.PrintPreviewBarItem10.Glyph = CType(resources.GetObject("PrintPreviewBarItem10.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem10.GroupIndex = 1
        Me.PrintPreviewBarItem10.Id = 78
        Me.PrintPreviewBarItem10.Name = "PrintPreviewBarItem10"
        Me.PrintPreviewBarItem10.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip64.FixedTooltipWidth = True
        ToolTipTitleItem64.Text = "Mouse Pointer"
        ToolTipItem64.LeftIndent = 6
        ToolTipItem64.Text = "Show the mouse pointer."
        SuperToolTip64.Items.Add(ToolTipTitleItem64)
        SuperToolTip64.Items.Add(ToolTipItem64)
        SuperToolTip64.MaxWidth = 210
        Me.PrintPreviewBarItem10.SuperTip = SuperToolTip64
        Me.PrintPreviewBarItem11.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem11.Caption = "Hand Tool"
        Me.PrintPreviewBarItem11.Command = DevExpress.XtraPrinting.PrintingSystemCommand.HandTool
        Me.PrintPreviewBarItem11.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem11.Enabled = False
        Me.PrintPreviewBarItem11.Glyph = CType(resources.GetObject("PrintPreviewBarItem11.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem11.GroupIndex = 1
        Me.PrintPreviewBarItem11.Id = 79
        Me.PrintPreviewBarItem11.Name = "PrintPreviewBarItem11"
        Me.PrintPreviewBarItem11.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip65.FixedTooltipWidth = True
        ToolTipTitleItem65.Text = "Hand Tool"
        ToolTipItem65.LeftIndent = 6
        ToolTipItem65.Text = "Invoke the Hand tool to manually scroll through pages."
        SuperToolTip65.Items.Add(ToolTipTitleItem65)
        SuperToolTip65.Items.Add(ToolTipItem65)
        SuperToolTip65.MaxWidth = 210
        Me.PrintPreviewBarItem11.SuperTip = SuperToolTip65
        Me.PrintPreviewBarItem12.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem12.Caption = "Magnifier"
        Me.PrintPreviewBarItem12.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Magnifier
        Me.PrintPreviewBarItem12.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem12.Enabled = False
        Me.PrintPreviewBarItem12.Glyph = CType(resources.GetObject("PrintPreviewBarItem12.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem12.GroupIndex = 1
        Me.PrintPreviewBarItem12.Id = 80
        Me.PrintPreviewBarItem12.Name = "PrintPreviewBarItem12"
        Me.PrintPreviewBarItem12.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText
        SuperToolTip66.FixedTooltipWidth = True
        ToolTipTitleItem66.Text = "Magnifier"
        ToolTipItem66.LeftIndent = 6
        ToolTipItem66.Text = "Invoke the Magnifier tool." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Clicking once on a document zooms it so that a sin" & _
            "gle page becomes entirely visible, while clicking another time zooms it to 100% " & _
            "of the normal size."
        SuperToolTip66.Items.Add(ToolTipTitleItem66)
        SuperToolTip66.Items.Add(ToolTipItem66)
        SuperToolTip66.MaxWidth = 210
        Me.PrintPreviewBarItem12.SuperTip = SuperToolTip66
        Me.PrintPreviewBarItem13.Caption = "Zoom Out"
        Me.PrintPreviewBarItem13.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ZoomOut
        Me.PrintPreviewBarItem13.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem13.Enabled = False
        Me.PrintPreviewBarItem13.Glyph = CType(resources.GetObject("PrintPreviewBarItem13.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem13.Id = 81
        Me.PrintPreviewBarItem13.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem13.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem13.Name = "PrintPreviewBarItem13"
        SuperToolTip67.FixedTooltipWidth = True
        ToolTipTitleItem67.Text = "Zoom Out"
        ToolTipItem67.LeftIndent = 6
        ToolTipItem67.Text = "Zoom out to see more of the page at a reduced size."
        SuperToolTip67.Items.Add(ToolTipTitleItem67)
        SuperToolTip67.Items.Add(ToolTipItem67)
        SuperToolTip67.MaxWidth = 210
        Me.PrintPreviewBarItem13.SuperTip = SuperToolTip67
        Me.PrintPreviewBarItem14.Caption = "Zoom In"
        Me.PrintPreviewBarItem14.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ZoomIn
        Me.PrintPreviewBarItem14.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem14.Enabled = False
        Me.PrintPreviewBarItem14.Glyph = CType(resources.GetObject("PrintPreviewBarItem14.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem14.Id = 82
        Me.PrintPreviewBarItem14.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem14.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem14.Name = "PrintPreviewBarItem14"
        SuperToolTip68.FixedTooltipWidth = True
        ToolTipTitleItem68.Text = "Zoom In"
        ToolTipItem68.LeftIndent = 6
        ToolTipItem68.Text = "Zoom in to get a close-up view of the document."
        SuperToolTip68.Items.Add(ToolTipTitleItem68)
        SuperToolTip68.Items.Add(ToolTipItem68)
        SuperToolTip68.MaxWidth = 210
        Me.PrintPreviewBarItem14.SuperTip = SuperToolTip68
        Me.PrintPreviewBarItem15.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem15.Caption = "Zoom"
        Me.PrintPreviewBarItem15.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Zoom
        Me.PrintPreviewBarItem15.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem15.Enabled = False
        Me.PrintPreviewBarItem15.Glyph = CType(resources.GetObject("PrintPreviewBarItem15.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem15.Id = 83
        Me.PrintPreviewBarItem15.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem15.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem15.Name = "PrintPreviewBarItem15"
        SuperToolTip69.FixedTooltipWidth = True
        ToolTipTitleItem69.Text = "Zoom"
        ToolTipItem69.LeftIndent = 6
        ToolTipItem69.Text = "Change the zoom level of the document preview."
        SuperToolTip69.Items.Add(ToolTipTitleItem69)
        SuperToolTip69.Items.Add(ToolTipItem69)
        SuperToolTip69.MaxWidth = 210
        Me.PrintPreviewBarItem15.SuperTip = SuperToolTip69
        Me.PrintPreviewBarItem16.Caption = "First Page"
        Me.PrintPreviewBarItem16.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowFirstPage
        Me.PrintPreviewBarItem16.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem16.Enabled = False
        Me.PrintPreviewBarItem16.Glyph = CType(resources.GetObject("PrintPreviewBarItem16.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem16.Id = 84
        Me.PrintPreviewBarItem16.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem16.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem16.Name = "PrintPreviewBarItem16"
        SuperToolTip70.FixedTooltipWidth = True
        ToolTipTitleItem70.Text = "First Page (Ctrl+Home)"
        ToolTipItem70.LeftIndent = 6
        ToolTipItem70.Text = "Navigate to the first page of the document."
        SuperToolTip70.Items.Add(ToolTipTitleItem70)
        SuperToolTip70.Items.Add(ToolTipItem70)
        SuperToolTip70.MaxWidth = 210
        Me.PrintPreviewBarItem16.SuperTip = SuperToolTip70
        Me.PrintPreviewBarItem17.Caption = "Previous Page"
        Me.PrintPreviewBarItem17.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowPrevPage
        Me.PrintPreviewBarItem17.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem17.Enabled = False
        Me.PrintPreviewBarItem17.Glyph = CType(resources.GetObject("PrintPreviewBarItem17.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem17.Id = 85
        Me.PrintPreviewBarItem17.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem17.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem17.Name = "PrintPreviewBarItem17"
        SuperToolTip71.FixedTooltipWidth = True
        ToolTipTitleItem71.Text = "Previous Page (PageUp)"
        ToolTipItem71.LeftIndent = 6
        ToolTipItem71.Text = "Navigate to the previous page of the document."
        SuperToolTip71.Items.Add(ToolTipTitleItem71)
        SuperToolTip71.Items.Add(ToolTipItem71)
        SuperToolTip71.MaxWidth = 210
        Me.PrintPreviewBarItem17.SuperTip = SuperToolTip71
        Me.PrintPreviewBarItem18.Caption = "Next  Page "
        Me.PrintPreviewBarItem18.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowNextPage
        Me.PrintPreviewBarItem18.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem18.Enabled = False
        Me.PrintPreviewBarItem18.Glyph = CType(resources.GetObject("PrintPreviewBarItem18.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem18.Id = 86
        Me.PrintPreviewBarItem18.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem18.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem18.Name = "PrintPreviewBarItem18"
        SuperToolTip72.FixedTooltipWidth = True
        ToolTipTitleItem72.Text = "Next Page (PageDown)"
        ToolTipItem72.LeftIndent = 6
        ToolTipItem72.Text = "Navigate to the next page of the document."
        SuperToolTip72.Items.Add(ToolTipTitleItem72)
        SuperToolTip72.Items.Add(ToolTipItem72)
        SuperToolTip72.MaxWidth = 210
        Me.PrintPreviewBarItem18.SuperTip = SuperToolTip72
        Me.PrintPreviewBarItem19.Caption = "Last  Page "
        Me.PrintPreviewBarItem19.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ShowLastPage
        Me.PrintPreviewBarItem19.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem19.Enabled = False
        Me.PrintPreviewBarItem19.Glyph = CType(resources.GetObject("PrintPreviewBarItem19.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem19.Id = 87
        Me.PrintPreviewBarItem19.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem19.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem19.Name = "PrintPreviewBarItem19"
    End Sub

End Class
