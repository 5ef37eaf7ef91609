Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim SuperToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem28 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem28 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem29 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem29 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem30 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem30 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem31 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem31 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip23 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem32 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem32 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip24 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem33 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem33 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip25 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem34 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem34 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip26 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem35 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem35 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip27 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem36 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem36 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip28 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem37 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem37 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip29 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem38 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem38 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip30 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem39 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem39 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip31 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem40 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem40 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip32 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem41 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem41 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip33 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem42 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem42 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip34 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem43 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem43 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip35 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem44 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem44 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip36 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem45 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem45 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip37 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem46 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem46 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip38 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem47 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem47 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip39 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem48 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem48 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip40 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem49 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem49 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip41 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem50 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem50 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip42 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem51 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem51 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip43 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem52 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem52 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip44 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem53 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem53 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip45 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem54 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem54 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip46 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem55 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem55 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip47 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem56 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem56 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        '
        'PrintPreviewBarItem19
        '
        SuperToolTip19.FixedTooltipWidth = True
        ToolTipTitleItem28.Text = "Last Page (Ctrl+End)"
        ToolTipItem28.LeftIndent = 6
        ToolTipItem28.Text = "Navigate to the last page of the document."
        SuperToolTip19.Items.Add(ToolTipTitleItem28)
        SuperToolTip19.Items.Add(ToolTipItem28)
        SuperToolTip19.MaxWidth = 210
        Me.PrintPreviewBarItem19.SuperTip = SuperToolTip19
        '
        'PrintPreviewBarItem20
        '
        Me.PrintPreviewBarItem20.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem20.Caption = "Many Pages"
        Me.PrintPreviewBarItem20.Command = DevExpress.XtraPrinting.PrintingSystemCommand.MultiplePages
        Me.PrintPreviewBarItem20.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem20.Enabled = False
        Me.PrintPreviewBarItem20.Glyph = CType(resources.GetObject("PrintPreviewBarItem20.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem20.Id = 88
        Me.PrintPreviewBarItem20.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem20.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem20.Name = "PrintPreviewBarItem20"
        SuperToolTip20.FixedTooltipWidth = True
        ToolTipTitleItem29.Text = "View Many Pages"
        ToolTipItem29.LeftIndent = 6
        ToolTipItem29.Text = "Choose the page layout to arrange the document pages in preview."
        SuperToolTip20.Items.Add(ToolTipTitleItem29)
        SuperToolTip20.Items.Add(ToolTipItem29)
        SuperToolTip20.MaxWidth = 210
        Me.PrintPreviewBarItem20.SuperTip = SuperToolTip20
        '
        'PrintPreviewBarItem21
        '
        Me.PrintPreviewBarItem21.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem21.Caption = "Page Color"
        Me.PrintPreviewBarItem21.Command = DevExpress.XtraPrinting.PrintingSystemCommand.FillBackground
        Me.PrintPreviewBarItem21.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem21.Enabled = False
        Me.PrintPreviewBarItem21.Glyph = CType(resources.GetObject("PrintPreviewBarItem21.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem21.Id = 89
        Me.PrintPreviewBarItem21.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem21.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem21.Name = "PrintPreviewBarItem21"
        SuperToolTip21.FixedTooltipWidth = True
        ToolTipTitleItem30.Text = "Background Color"
        ToolTipItem30.LeftIndent = 6
        ToolTipItem30.Text = "Choose a color for the background of the document pages."
        SuperToolTip21.Items.Add(ToolTipTitleItem30)
        SuperToolTip21.Items.Add(ToolTipItem30)
        SuperToolTip21.MaxWidth = 210
        Me.PrintPreviewBarItem21.SuperTip = SuperToolTip21
        '
        'PrintPreviewBarItem22
        '
        Me.PrintPreviewBarItem22.Caption = "Watermark"
        Me.PrintPreviewBarItem22.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Watermark
        Me.PrintPreviewBarItem22.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem22.Enabled = False
        Me.PrintPreviewBarItem22.Glyph = CType(resources.GetObject("PrintPreviewBarItem22.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem22.Id = 90
        Me.PrintPreviewBarItem22.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem22.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem22.Name = "PrintPreviewBarItem22"
        SuperToolTip22.FixedTooltipWidth = True
        ToolTipTitleItem31.Text = "Watermark"
        ToolTipItem31.LeftIndent = 6
        ToolTipItem31.Text = "Insert ghosted text or image behind the content of a page." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This " & _
            "is often used to indicate that a document is to be treated specially."
        SuperToolTip22.Items.Add(ToolTipTitleItem31)
        SuperToolTip22.Items.Add(ToolTipItem31)
        SuperToolTip22.MaxWidth = 210
        Me.PrintPreviewBarItem22.SuperTip = SuperToolTip22
        '
        'PrintPreviewBarItem23
        '
        Me.PrintPreviewBarItem23.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem23.Caption = "Export To"
        Me.PrintPreviewBarItem23.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportFile
        Me.PrintPreviewBarItem23.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem23.Enabled = False
        Me.PrintPreviewBarItem23.Glyph = CType(resources.GetObject("PrintPreviewBarItem23.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem23.Id = 91
        Me.PrintPreviewBarItem23.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem23.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem23.Name = "PrintPreviewBarItem23"
        SuperToolTip23.FixedTooltipWidth = True
        ToolTipTitleItem32.Text = "Export To..."
        ToolTipItem32.LeftIndent = 6
        ToolTipItem32.Text = "Export the current document in one of the available formats, and save it to the " & _
            "file on a disk."
        SuperToolTip23.Items.Add(ToolTipTitleItem32)
        SuperToolTip23.Items.Add(ToolTipItem32)
        SuperToolTip23.MaxWidth = 210
        Me.PrintPreviewBarItem23.SuperTip = SuperToolTip23
        '
        'PrintPreviewBarItem24
        '
        Me.PrintPreviewBarItem24.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem24.Caption = "E-Mail As"
        Me.PrintPreviewBarItem24.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendFile
        Me.PrintPreviewBarItem24.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem24.Enabled = False
        Me.PrintPreviewBarItem24.Glyph = CType(resources.GetObject("PrintPreviewBarItem24.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem24.Id = 92
        Me.PrintPreviewBarItem24.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem24.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem24.Name = "PrintPreviewBarItem24"
        SuperToolTip24.FixedTooltipWidth = True
        ToolTipTitleItem33.Text = "E-Mail As..."
        ToolTipItem33.LeftIndent = 6
        ToolTipItem33.Text = "Export the current document in one of the available formats, and attach it to th" & _
            "e e-mail."
        SuperToolTip24.Items.Add(ToolTipTitleItem33)
        SuperToolTip24.Items.Add(ToolTipItem33)
        SuperToolTip24.MaxWidth = 210
        Me.PrintPreviewBarItem24.SuperTip = SuperToolTip24
        '
        'PrintPreviewBarItem25
        '
        Me.PrintPreviewBarItem25.Caption = "Close Print Preview"
        Me.PrintPreviewBarItem25.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ClosePreview
        Me.PrintPreviewBarItem25.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem25.Enabled = False
        Me.PrintPreviewBarItem25.Glyph = CType(resources.GetObject("PrintPreviewBarItem25.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem25.Id = 93
        Me.PrintPreviewBarItem25.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem25.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem25.Name = "PrintPreviewBarItem25"
        SuperToolTip25.FixedTooltipWidth = True
        ToolTipTitleItem34.Text = "Close Print Preview"
        ToolTipItem34.LeftIndent = 6
        ToolTipItem34.Text = "Close Print Preview of the document."
        SuperToolTip25.Items.Add(ToolTipTitleItem34)
        SuperToolTip25.Items.Add(ToolTipItem34)
        SuperToolTip25.MaxWidth = 210
        Me.PrintPreviewBarItem25.SuperTip = SuperToolTip25
        '
        'PrintPreviewBarItem26
        '
        Me.PrintPreviewBarItem26.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem26.Caption = "Orientation"
        Me.PrintPreviewBarItem26.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageOrientation
        Me.PrintPreviewBarItem26.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem26.Enabled = False
        Me.PrintPreviewBarItem26.Glyph = CType(resources.GetObject("PrintPreviewBarItem26.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem26.Id = 94
        Me.PrintPreviewBarItem26.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem26.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem26.Name = "PrintPreviewBarItem26"
        SuperToolTip26.FixedTooltipWidth = True
        ToolTipTitleItem35.Text = "Page Orientation"
        ToolTipItem35.LeftIndent = 6
        ToolTipItem35.Text = "Switch the pages between portrait and landscape layouts."
        SuperToolTip26.Items.Add(ToolTipTitleItem35)
        SuperToolTip26.Items.Add(ToolTipItem35)
        SuperToolTip26.MaxWidth = 210
        Me.PrintPreviewBarItem26.SuperTip = SuperToolTip26
        '
        'PrintPreviewBarItem27
        '
        Me.PrintPreviewBarItem27.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem27.Caption = "Size"
        Me.PrintPreviewBarItem27.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageSize
        Me.PrintPreviewBarItem27.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem27.Enabled = False
        Me.PrintPreviewBarItem27.Glyph = CType(resources.GetObject("PrintPreviewBarItem27.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem27.Id = 95
        Me.PrintPreviewBarItem27.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem27.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem27.Name = "PrintPreviewBarItem27"
        SuperToolTip27.FixedTooltipWidth = True
        ToolTipTitleItem36.Text = "Page Size"
        ToolTipItem36.LeftIndent = 6
        ToolTipItem36.Text = "Choose the paper size of the document."
        SuperToolTip27.Items.Add(ToolTipTitleItem36)
        SuperToolTip27.Items.Add(ToolTipItem36)
        SuperToolTip27.MaxWidth = 210
        Me.PrintPreviewBarItem27.SuperTip = SuperToolTip27
        '
        'PrintPreviewBarItem28
        '
        Me.PrintPreviewBarItem28.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.PrintPreviewBarItem28.Caption = "Margins"
        Me.PrintPreviewBarItem28.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageMargins
        Me.PrintPreviewBarItem28.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem28.Enabled = False
        Me.PrintPreviewBarItem28.Glyph = CType(resources.GetObject("PrintPreviewBarItem28.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem28.Id = 96
        Me.PrintPreviewBarItem28.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem28.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem28.Name = "PrintPreviewBarItem28"
        SuperToolTip28.FixedTooltipWidth = True
        ToolTipTitleItem37.Text = "Page Margins"
        ToolTipItem37.LeftIndent = 6
        ToolTipItem37.Text = "Select the margin sizes for the entire document." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To apply s" & _
            "pecific margin sizes to the document, click Custom Margins."
        SuperToolTip28.Items.Add(ToolTipTitleItem37)
        SuperToolTip28.Items.Add(ToolTipItem37)
        SuperToolTip28.MaxWidth = 210
        Me.PrintPreviewBarItem28.SuperTip = SuperToolTip28
        '
        'PrintPreviewBarItem29
        '
        Me.PrintPreviewBarItem29.Caption = "PDF File"
        Me.PrintPreviewBarItem29.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendPdf
        Me.PrintPreviewBarItem29.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem29.Description = "Adobe Portable Document Format"
        Me.PrintPreviewBarItem29.Enabled = False
        Me.PrintPreviewBarItem29.Glyph = CType(resources.GetObject("PrintPreviewBarItem29.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem29.Id = 97
        Me.PrintPreviewBarItem29.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem29.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem29.Name = "PrintPreviewBarItem29"
        SuperToolTip29.FixedTooltipWidth = True
        ToolTipTitleItem38.Text = "E-Mail As PDF"
        ToolTipItem38.LeftIndent = 6
        ToolTipItem38.Text = "Export the document to PDF and attach it to the e-mail."
        SuperToolTip29.Items.Add(ToolTipTitleItem38)
        SuperToolTip29.Items.Add(ToolTipItem38)
        SuperToolTip29.MaxWidth = 210
        Me.PrintPreviewBarItem29.SuperTip = SuperToolTip29
        '
        'PrintPreviewBarItem30
        '
        Me.PrintPreviewBarItem30.Caption = "Text File"
        Me.PrintPreviewBarItem30.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendTxt
        Me.PrintPreviewBarItem30.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem30.Description = "Plain Text"
        Me.PrintPreviewBarItem30.Enabled = False
        Me.PrintPreviewBarItem30.Glyph = CType(resources.GetObject("PrintPreviewBarItem30.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem30.Id = 98
        Me.PrintPreviewBarItem30.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem30.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem30.Name = "PrintPreviewBarItem30"
        SuperToolTip30.FixedTooltipWidth = True
        ToolTipTitleItem39.Text = "E-Mail As Text"
        ToolTipItem39.LeftIndent = 6
        ToolTipItem39.Text = "Export the document to Text and attach it to the e-mail."
        SuperToolTip30.Items.Add(ToolTipTitleItem39)
        SuperToolTip30.Items.Add(ToolTipItem39)
        SuperToolTip30.MaxWidth = 210
        Me.PrintPreviewBarItem30.SuperTip = SuperToolTip30
        '
        'PrintPreviewBarItem31
        '
        Me.PrintPreviewBarItem31.Caption = "CSV File"
        Me.PrintPreviewBarItem31.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendCsv
        Me.PrintPreviewBarItem31.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem31.Description = "Comma-Separated Values Text"
        Me.PrintPreviewBarItem31.Enabled = False
        Me.PrintPreviewBarItem31.Glyph = CType(resources.GetObject("PrintPreviewBarItem31.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem31.Id = 99
        Me.PrintPreviewBarItem31.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem31.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem31.Name = "PrintPreviewBarItem31"
        SuperToolTip31.FixedTooltipWidth = True
        ToolTipTitleItem40.Text = "E-Mail As CSV"
        ToolTipItem40.LeftIndent = 6
        ToolTipItem40.Text = "Export the document to CSV and attach it to the e-mail."
        SuperToolTip31.Items.Add(ToolTipTitleItem40)
        SuperToolTip31.Items.Add(ToolTipItem40)
        SuperToolTip31.MaxWidth = 210
        Me.PrintPreviewBarItem31.SuperTip = SuperToolTip31
        '
        'PrintPreviewBarItem32
        '
        Me.PrintPreviewBarItem32.Caption = "MHT File"
        Me.PrintPreviewBarItem32.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendMht
        Me.PrintPreviewBarItem32.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem32.Description = "Single File Web Page"
        Me.PrintPreviewBarItem32.Enabled = False
        Me.PrintPreviewBarItem32.Glyph = CType(resources.GetObject("PrintPreviewBarItem32.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem32.Id = 100
        Me.PrintPreviewBarItem32.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem32.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem32.Name = "PrintPreviewBarItem32"
        SuperToolTip32.FixedTooltipWidth = True
        ToolTipTitleItem41.Text = "E-Mail As MHT"
        ToolTipItem41.LeftIndent = 6
        ToolTipItem41.Text = "Export the document to MHT and attach it to the e-mail."
        SuperToolTip32.Items.Add(ToolTipTitleItem41)
        SuperToolTip32.Items.Add(ToolTipItem41)
        SuperToolTip32.MaxWidth = 210
        Me.PrintPreviewBarItem32.SuperTip = SuperToolTip32
        '
        'PrintPreviewBarItem33
        '
        Me.PrintPreviewBarItem33.Caption = "XLS File"
        Me.PrintPreviewBarItem33.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXls
        Me.PrintPreviewBarItem33.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem33.Description = "Microsoft Excel 2000-2003 Workbook"
        Me.PrintPreviewBarItem33.Enabled = False
        Me.PrintPreviewBarItem33.Glyph = CType(resources.GetObject("PrintPreviewBarItem33.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem33.Id = 101
        Me.PrintPreviewBarItem33.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem33.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem33.Name = "PrintPreviewBarItem33"
        SuperToolTip33.FixedTooltipWidth = True
        ToolTipTitleItem42.Text = "E-Mail As XLS"
        ToolTipItem42.LeftIndent = 6
        ToolTipItem42.Text = "Export the document to XLS and attach it to the e-mail."
        SuperToolTip33.Items.Add(ToolTipTitleItem42)
        SuperToolTip33.Items.Add(ToolTipItem42)
        SuperToolTip33.MaxWidth = 210
        Me.PrintPreviewBarItem33.SuperTip = SuperToolTip33
        '
        'PrintPreviewBarItem34
        '
        Me.PrintPreviewBarItem34.Caption = "XLSX File"
        Me.PrintPreviewBarItem34.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXlsx
        Me.PrintPreviewBarItem34.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem34.Description = "Microsoft Excel 2007 Workbook"
        Me.PrintPreviewBarItem34.Enabled = False
        Me.PrintPreviewBarItem34.Glyph = CType(resources.GetObject("PrintPreviewBarItem34.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem34.Id = 102
        Me.PrintPreviewBarItem34.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem34.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem34.Name = "PrintPreviewBarItem34"
        SuperToolTip34.FixedTooltipWidth = True
        ToolTipTitleItem43.Text = "E-Mail As XLSX"
        ToolTipItem43.LeftIndent = 6
        ToolTipItem43.Text = "Export the document to XLSX and attach it to the e-mail."
        SuperToolTip34.Items.Add(ToolTipTitleItem43)
        SuperToolTip34.Items.Add(ToolTipItem43)
        SuperToolTip34.MaxWidth = 210
        Me.PrintPreviewBarItem34.SuperTip = SuperToolTip34
        '
        'PrintPreviewBarItem35
        '
        Me.PrintPreviewBarItem35.Caption = "RTF File"
        Me.PrintPreviewBarItem35.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendRtf
        Me.PrintPreviewBarItem35.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem35.Description = "Rich Text Format"
        Me.PrintPreviewBarItem35.Enabled = False
        Me.PrintPreviewBarItem35.Glyph = CType(resources.GetObject("PrintPreviewBarItem35.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem35.Id = 103
        Me.PrintPreviewBarItem35.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem35.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem35.Name = "PrintPreviewBarItem35"
        SuperToolTip35.FixedTooltipWidth = True
        ToolTipTitleItem44.Text = "E-Mail As RTF"
        ToolTipItem44.LeftIndent = 6
        ToolTipItem44.Text = "Export the document to RTF and attach it to the e-mail."
        SuperToolTip35.Items.Add(ToolTipTitleItem44)
        SuperToolTip35.Items.Add(ToolTipItem44)
        SuperToolTip35.MaxWidth = 210
        Me.PrintPreviewBarItem35.SuperTip = SuperToolTip35
        '
        'PrintPreviewBarItem36
        '
        Me.PrintPreviewBarItem36.Caption = "Image File"
        Me.PrintPreviewBarItem36.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendGraphic
        Me.PrintPreviewBarItem36.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem36.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        Me.PrintPreviewBarItem36.Enabled = False
        Me.PrintPreviewBarItem36.Glyph = CType(resources.GetObject("PrintPreviewBarItem36.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem36.Id = 104
        Me.PrintPreviewBarItem36.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem36.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem36.Name = "PrintPreviewBarItem36"
        SuperToolTip36.FixedTooltipWidth = True
        ToolTipTitleItem45.Text = "E-Mail As Image"
        ToolTipItem45.LeftIndent = 6
        ToolTipItem45.Text = "Export the document to Image and attach it to the e-mail."
        SuperToolTip36.Items.Add(ToolTipTitleItem45)
        SuperToolTip36.Items.Add(ToolTipItem45)
        SuperToolTip36.MaxWidth = 210
        Me.PrintPreviewBarItem36.SuperTip = SuperToolTip36
        '
        'PrintPreviewBarItem37
        '
        Me.PrintPreviewBarItem37.Caption = "PDF File"
        Me.PrintPreviewBarItem37.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportPdf
        Me.PrintPreviewBarItem37.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem37.Description = "Adobe Portable Document Format"
        Me.PrintPreviewBarItem37.Enabled = False
        Me.PrintPreviewBarItem37.Glyph = CType(resources.GetObject("PrintPreviewBarItem37.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem37.Id = 105
        Me.PrintPreviewBarItem37.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem37.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem37.Name = "PrintPreviewBarItem37"
        SuperToolTip37.FixedTooltipWidth = True
        ToolTipTitleItem46.Text = "Export to PDF"
        ToolTipItem46.LeftIndent = 6
        ToolTipItem46.Text = "Export the document to PDF and save it to the file on a disk."
        SuperToolTip37.Items.Add(ToolTipTitleItem46)
        SuperToolTip37.Items.Add(ToolTipItem46)
        SuperToolTip37.MaxWidth = 210
        Me.PrintPreviewBarItem37.SuperTip = SuperToolTip37
        '
        'PrintPreviewBarItem38
        '
        Me.PrintPreviewBarItem38.Caption = "HTML File"
        Me.PrintPreviewBarItem38.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportHtm
        Me.PrintPreviewBarItem38.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem38.Description = "Web Page"
        Me.PrintPreviewBarItem38.Enabled = False
        Me.PrintPreviewBarItem38.Glyph = CType(resources.GetObject("PrintPreviewBarItem38.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem38.Id = 106
        Me.PrintPreviewBarItem38.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem38.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem38.Name = "PrintPreviewBarItem38"
        SuperToolTip38.FixedTooltipWidth = True
        ToolTipTitleItem47.Text = "Export to HTML"
        ToolTipItem47.LeftIndent = 6
        ToolTipItem47.Text = "Export the document to HTML and save it to the file on a disk."
        SuperToolTip38.Items.Add(ToolTipTitleItem47)
        SuperToolTip38.Items.Add(ToolTipItem47)
        SuperToolTip38.MaxWidth = 210
        Me.PrintPreviewBarItem38.SuperTip = SuperToolTip38
        '
        'PrintPreviewBarItem39
        '
        Me.PrintPreviewBarItem39.Caption = "Text File"
        Me.PrintPreviewBarItem39.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportTxt
        Me.PrintPreviewBarItem39.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem39.Description = "Plain Text"
        Me.PrintPreviewBarItem39.Enabled = False
        Me.PrintPreviewBarItem39.Glyph = CType(resources.GetObject("PrintPreviewBarItem39.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem39.Id = 107
        Me.PrintPreviewBarItem39.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem39.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem39.Name = "PrintPreviewBarItem39"
        SuperToolTip39.FixedTooltipWidth = True
        ToolTipTitleItem48.Text = "Export to Text"
        ToolTipItem48.LeftIndent = 6
        ToolTipItem48.Text = "Export the document to Text and save it to the file on a disk."
        SuperToolTip39.Items.Add(ToolTipTitleItem48)
        SuperToolTip39.Items.Add(ToolTipItem48)
        SuperToolTip39.MaxWidth = 210
        Me.PrintPreviewBarItem39.SuperTip = SuperToolTip39
        '
        'PrintPreviewBarItem40
        '
        Me.PrintPreviewBarItem40.Caption = "CSV File"
        Me.PrintPreviewBarItem40.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportCsv
        Me.PrintPreviewBarItem40.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem40.Description = "Comma-Separated Values Text"
        Me.PrintPreviewBarItem40.Enabled = False
        Me.PrintPreviewBarItem40.Glyph = CType(resources.GetObject("PrintPreviewBarItem40.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem40.Id = 108
        Me.PrintPreviewBarItem40.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem40.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem40.Name = "PrintPreviewBarItem40"
        SuperToolTip40.FixedTooltipWidth = True
        ToolTipTitleItem49.Text = "Export to CSV"
        ToolTipItem49.LeftIndent = 6
        ToolTipItem49.Text = "Export the document to CSV and save it to the file on a disk."
        SuperToolTip40.Items.Add(ToolTipTitleItem49)
        SuperToolTip40.Items.Add(ToolTipItem49)
        SuperToolTip40.MaxWidth = 210
        Me.PrintPreviewBarItem40.SuperTip = SuperToolTip40
        '
        'PrintPreviewBarItem41
        '
        Me.PrintPreviewBarItem41.Caption = "MHT File"
        Me.PrintPreviewBarItem41.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportMht
        Me.PrintPreviewBarItem41.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem41.Description = "Single File Web Page"
        Me.PrintPreviewBarItem41.Enabled = False
        Me.PrintPreviewBarItem41.Glyph = CType(resources.GetObject("PrintPreviewBarItem41.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem41.Id = 109
        Me.PrintPreviewBarItem41.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem41.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem41.Name = "PrintPreviewBarItem41"
        SuperToolTip41.FixedTooltipWidth = True
        ToolTipTitleItem50.Text = "Export to MHT"
        ToolTipItem50.LeftIndent = 6
        ToolTipItem50.Text = "Export the document to MHT and save it to the file on a disk."
        SuperToolTip41.Items.Add(ToolTipTitleItem50)
        SuperToolTip41.Items.Add(ToolTipItem50)
        SuperToolTip41.MaxWidth = 210
        Me.PrintPreviewBarItem41.SuperTip = SuperToolTip41
        '
        'PrintPreviewBarItem42
        '
        Me.PrintPreviewBarItem42.Caption = "XLS File"
        Me.PrintPreviewBarItem42.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXls
        Me.PrintPreviewBarItem42.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem42.Description = "Microsoft Excel 2000-2003 Workbook"
        Me.PrintPreviewBarItem42.Enabled = False
        Me.PrintPreviewBarItem42.Glyph = CType(resources.GetObject("PrintPreviewBarItem42.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem42.Id = 110
        Me.PrintPreviewBarItem42.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem42.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem42.Name = "PrintPreviewBarItem42"
        SuperToolTip42.FixedTooltipWidth = True
        ToolTipTitleItem51.Text = "Export to XLS"
        ToolTipItem51.LeftIndent = 6
        ToolTipItem51.Text = "Export the document to XLS and save it to the file on a disk."
        SuperToolTip42.Items.Add(ToolTipTitleItem51)
        SuperToolTip42.Items.Add(ToolTipItem51)
        SuperToolTip42.MaxWidth = 210
        Me.PrintPreviewBarItem42.SuperTip = SuperToolTip42
        '
        'PrintPreviewBarItem43
        '
        Me.PrintPreviewBarItem43.Caption = "XLSX File"
        Me.PrintPreviewBarItem43.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXlsx
        Me.PrintPreviewBarItem43.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem43.Description = "Microsoft Excel 2007 Workbook"
        Me.PrintPreviewBarItem43.Enabled = False
        Me.PrintPreviewBarItem43.Glyph = CType(resources.GetObject("PrintPreviewBarItem43.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem43.Id = 111
        Me.PrintPreviewBarItem43.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem43.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem43.Name = "PrintPreviewBarItem43"
        SuperToolTip43.FixedTooltipWidth = True
        ToolTipTitleItem52.Text = "Export to XLSX"
        ToolTipItem52.LeftIndent = 6
        ToolTipItem52.Text = "Export the document to XLSX and save it to the file on a disk."
        SuperToolTip43.Items.Add(ToolTipTitleItem52)
        SuperToolTip43.Items.Add(ToolTipItem52)
        SuperToolTip43.MaxWidth = 210
        Me.PrintPreviewBarItem43.SuperTip = SuperToolTip43
        '
        'PrintPreviewBarItem44
        '
        Me.PrintPreviewBarItem44.Caption = "RTF File"
        Me.PrintPreviewBarItem44.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportRtf
        Me.PrintPreviewBarItem44.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem44.Description = "Rich Text Format"
        Me.PrintPreviewBarItem44.Enabled = False
        Me.PrintPreviewBarItem44.Glyph = CType(resources.GetObject("PrintPreviewBarItem44.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem44.Id = 112
        Me.PrintPreviewBarItem44.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem44.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem44.Name = "PrintPreviewBarItem44"
        SuperToolTip44.FixedTooltipWidth = True
        ToolTipTitleItem53.Text = "Export to RTF"
        ToolTipItem53.LeftIndent = 6
        ToolTipItem53.Text = "Export the document to RTF and save it to the file on a disk."
        SuperToolTip44.Items.Add(ToolTipTitleItem53)
        SuperToolTip44.Items.Add(ToolTipItem53)
        SuperToolTip44.MaxWidth = 210
        Me.PrintPreviewBarItem44.SuperTip = SuperToolTip44
        '
        'PrintPreviewBarItem45
        '
        Me.PrintPreviewBarItem45.Caption = "Image File"
        Me.PrintPreviewBarItem45.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportGraphic
        Me.PrintPreviewBarItem45.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem45.Description = "BMP, GIF, JPEG, PNG, TIFF, EMF, WMF"
        Me.PrintPreviewBarItem45.Enabled = False
        Me.PrintPreviewBarItem45.Glyph = CType(resources.GetObject("PrintPreviewBarItem45.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem45.Id = 113
        Me.PrintPreviewBarItem45.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem45.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem45.Name = "PrintPreviewBarItem45"
        SuperToolTip45.FixedTooltipWidth = True
        ToolTipTitleItem54.Text = "Export to Image"
        ToolTipItem54.LeftIndent = 6
        ToolTipItem54.Text = "Export the document to Image and save it to the file on a disk."
        SuperToolTip45.Items.Add(ToolTipTitleItem54)
        SuperToolTip45.Items.Add(ToolTipItem54)
        SuperToolTip45.MaxWidth = 210
        Me.PrintPreviewBarItem45.SuperTip = SuperToolTip45
        '
        'PrintPreviewBarItem46
        '
        Me.PrintPreviewBarItem46.Caption = "Open"
        Me.PrintPreviewBarItem46.Command = DevExpress.XtraPrinting.PrintingSystemCommand.OpenDocument
        Me.PrintPreviewBarItem46.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem46.Enabled = False
        Me.PrintPreviewBarItem46.Glyph = CType(resources.GetObject("PrintPreviewBarItem46.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem46.Id = 114
        Me.PrintPreviewBarItem46.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem46.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem46.Name = "PrintPreviewBarItem46"
        SuperToolTip46.FixedTooltipWidth = True
        ToolTipTitleItem55.Text = "Open (Ctrl + O)"
        ToolTipItem55.LeftIndent = 6
        ToolTipItem55.Text = "Open a document."
        SuperToolTip46.Items.Add(ToolTipTitleItem55)
        SuperToolTip46.Items.Add(ToolTipItem55)
        SuperToolTip46.MaxWidth = 210
        Me.PrintPreviewBarItem46.SuperTip = SuperToolTip46
        '
        'PrintPreviewBarItem47
        '
        Me.PrintPreviewBarItem47.Caption = "Save"
        Me.PrintPreviewBarItem47.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SaveDocument
        Me.PrintPreviewBarItem47.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem47.Enabled = False
        Me.PrintPreviewBarItem47.Glyph = CType(resources.GetObject("PrintPreviewBarItem47.Glyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem47.Id = 115
        Me.PrintPreviewBarItem47.LargeGlyph = CType(resources.GetObject("PrintPreviewBarItem47.LargeGlyph"), System.Drawing.Image)
        Me.PrintPreviewBarItem47.Name = "PrintPreviewBarItem47"
        SuperToolTip47.FixedTooltipWidth = True
        ToolTipTitleItem56.Text = "Save (Ctrl + S)"
        ToolTipItem56.LeftIndent = 6
        ToolTipItem56.Text = "Save the document."
        SuperToolTip47.Items.Add(ToolTipTitleItem56)
        SuperToolTip47.Items.Add(ToolTipItem56)
        SuperToolTip47.MaxWidth = 210
        Me.PrintPreviewBarItem47.SuperTip = SuperToolTip47
        '
        'PrintPreviewStaticItem1
        '
        Me.PrintPreviewStaticItem1.Caption = "Nothing"
        Me.PrintPreviewStaticItem1.Id = 116
        Me.PrintPreviewStaticItem1.LeftIndent = 1
        Me.PrintPreviewStaticItem1.Name = "PrintPreviewStaticItem1"
        Me.PrintPreviewStaticItem1.RightIndent = 1
        Me.PrintPreviewStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        Me.PrintPreviewStaticItem1.Type = "PageOfPages"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Id = 117
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        Me.RepositoryItemProgressBar1.UseParentBackground = True
        '
        'ProgressBarEditItem1
        '
        Me.ProgressBarEditItem1.ContextSpecifier = Me.XrDesignRibbonController1
        Me.ProgressBarEditItem1.Edit = Me.RepositoryItemProgressBar1
        Me.ProgressBarEditItem1.EditHeight = 12
        Me.ProgressBarEditItem1.Id = 118
        Me.ProgressBarEditItem1.Name = "ProgressBarEditItem1"
        Me.ProgressBarEditItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.ProgressBarEditItem1.Width = 150
        '
        'PrintPreviewBarItem48
        '
        Me.PrintPreviewBarItem48.Caption = "Stop"
        Me.PrintPreviewBarItem48.Command = DevExpress.XtraPrinting.PrintingSystemCommand.StopPageBuilding
        Me.PrintPreviewBarItem48.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewBarItem48.Enabled = False
        Me.PrintPreviewBarItem48.Hint = "Stop"
        Me.PrintPreviewBarItem48.Id = 119
        Me.PrintPreviewBarItem48.Name = "PrintPreviewBarItem48"
        Me.PrintPreviewBarItem48.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem1.Enabled = False
        Me.BarButtonItem1.Id = 120
        Me.BarButtonItem1.Name = "BarButtonItem1"
        Me.BarButtonItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        '
        'PrintPreviewStaticItem2
        '
        Me.PrintPreviewStaticItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.PrintPreviewStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.PrintPreviewStaticItem2.Caption = "100%"
        Me.PrintPreviewStaticItem2.Id = 121
        Me.PrintPreviewStaticItem2.Name = "PrintPreviewStaticItem2"
        Me.PrintPreviewStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        Me.PrintPreviewStaticItem2.Type = "ZoomFactorText"
        Me.PrintPreviewStaticItem2.Width = 42
        '
        'RepositoryItemZoomTrackBar1
        '
        Me.RepositoryItemZoomTrackBar1.Alignment = DevExpress.Utils.VertAlignment.Center
        Me.RepositoryItemZoomTrackBar1.AllowFocused = False
        Me.RepositoryItemZoomTrackBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBar1.Maximum = 180
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        Me.RepositoryItemZoomTrackBar1.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
        Me.RepositoryItemZoomTrackBar1.UseParentBackground = True
        '
        'ZoomTrackBarEditItem1
        '
        Me.ZoomTrackBarEditItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.ZoomTrackBarEditItem1.ContextSpecifier = Me.XrDesignRibbonController1
        Me.ZoomTrackBarEditItem1.Edit = Me.RepositoryItemZoomTrackBar1
        Me.ZoomTrackBarEditItem1.Enabled = False
        Me.ZoomTrackBarEditItem1.Id = 122
        Me.ZoomTrackBarEditItem1.Name = "ZoomTrackBarEditItem1"
        Me.ZoomTrackBarEditItem1.Range = New Integer() {10, 500}
        Me.ZoomTrackBarEditItem1.Width = 140
        '
        'PrintPreviewRibbonPage1
        '
        Me.PrintPreviewRibbonPage1.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.PrintPreviewRibbonPageGroup1, Me.PrintPreviewRibbonPageGroup2, Me.PrintPreviewRibbonPageGroup3, Me.PrintPreviewRibbonPageGroup4, Me.PrintPreviewRibbonPageGroup5, Me.PrintPreviewRibbonPageGroup6, Me.PrintPreviewRibbonPageGroup7})
        Me.PrintPreviewRibbonPage1.Name = "PrintPreviewRibbonPage1"
        Me.PrintPreviewRibbonPage1.Text = "Print Preview"
        '
        'PrintPreviewRibbonPageGroup1
        '
        Me.PrintPreviewRibbonPageGroup1.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup1.Glyph = CType(resources.GetObject("PrintPreviewRibbonPageGroup1.Glyph"), System.Drawing.Image)
        Me.PrintPreviewRibbonPageGroup1.ItemLinks.Add(Me.PrintPreviewBarItem46)
        Me.PrintPreviewRibbonPageGroup1.ItemLinks.Add(Me.PrintPreviewBarItem47)
        Me.PrintPreviewRibbonPageGroup1.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Document
        Me.PrintPreviewRibbonPageGroup1.Name = "PrintPreviewRibbonPageGroup1"
        Me.PrintPreviewRibbonPageGroup1.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup1.Text = "Document"
        '
        'PrintPreviewRibbonPageGroup2
        '
        Me.PrintPreviewRibbonPageGroup2.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup2.Glyph = CType(resources.GetObject("PrintPreviewRibbonPageGroup2.Glyph"), System.Drawing.Image)
        Me.PrintPreviewRibbonPageGroup2.ItemLinks.Add(Me.PrintPreviewBarItem5)
        Me.PrintPreviewRibbonPageGroup2.ItemLinks.Add(Me.PrintPreviewBarItem6)
        Me.PrintPreviewRibbonPageGroup2.ItemLinks.Add(Me.PrintPreviewBarItem4)
        Me.PrintPreviewRibbonPageGroup2.ItemLinks.Add(Me.PrintPreviewBarItem2)
        Me.PrintPreviewRibbonPageGroup2.Kind = DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind.Print
        Me.PrintPreviewRibbonPageGroup2.Name = "PrintPreviewRibbonPageGroup2"
        Me.PrintPreviewRibbonPageGroup2.ShowCaptionButton = False
        Me.PrintPreviewRibbonPageGroup2.Text = "Print"
        '
        'PrintPreviewRibbonPageGroup3
        '
        Me.PrintPreviewRibbonPageGroup3.ContextSpecifier = Me.XrDesignRibbonController1
        Me.PrintPreviewRibbonPageGroup3.Glyph = CType(resources.GetObject("PrintPreviewRibbonPageGroup3.Glyph"), System.Drawing.Image)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem8)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem9)
        Me.PrintPreviewRibbonPageGroup3.ItemLinks.Add(Me.PrintPreviewBarItem28)
    End Sub

End Class
