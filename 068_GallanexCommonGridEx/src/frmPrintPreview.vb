' Gives a grid print document a modal preview window with ribbon commands for paging, zoom,
' orientation, page setup and printing, plus combo boxes that switch column fitting, group
' expansion and child-row expansion. The document assigned through printDocument is what the
' preview control shows and what every command acts on, so it must be set before Show is called. A
' header image, if given, is scaled to the printable width and drawn at the top of each page, and
' it pushes the top margin down to fit. LoadPageSettings and SavePageSettings move margins, paper,
' orientation, fit mode and zoom mode between GridEXPrintDocument1 and a late-bound preferences
' object, using keys made from the grid name plus a fixed suffix.
Option Explicit On
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.EditControls
Imports InheritableBoolean = Janus.Windows.UI.InheritableBoolean
Imports ComboStyle = Janus.Windows.EditControls.ComboStyle

Public Class frmPrintPreview
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' The form passed to Show; it becomes the owner of the modal dialog.
    ''' </summary>
    Private mOwnerForm As System.Windows.Forms.Form

    ''' <summary>
    ''' Vertical offset for the header image. It is the Y position where PrintPage draws the image,
    ''' and it is added to the image height when HeaderImage sets the top margin. At 0, the image
    ''' sits at the page top and the margin equals its height.
    ''' </summary>
    Private DefaultMarginTop As Integer = 0
    Private _HeaderImage As Image 'thumbnail to display on the page
    Private _HeaderImageOriginal As Image 'original copy

    ''' <summary>
    ''' Last zoom mode set: 0 actual size, 1 one page, 2 two pages. SavePageSettings persists it and
    ''' LoadPageSettings restores it.
    ''' </summary>
    Private _ZoomMode As Integer

#Region " User Declarations "

#Region " Zoom "

    ''' <summary>
    ''' The setter clears the check on the two other zoom commands and reconfigures the preview
    ''' control. It leaves the chosen command's own check alone. Any value other than 0, 1 or 2 is
    ''' stored but changes nothing on screen.
    ''' </summary>
    Friend Property ZoomMode() As Integer
        Get
            Return _ZoomMode
        End Get
        Set(ByVal Value As Integer)
            _ZoomMode = Value
            Select Case Value
                Case 0 'actual size
                    printPreviewCommands.Commands.Item("cmdOnePage").Checked = InheritableBoolean.False
                    printPreviewCommands.Commands.Item("cmdTwoPages").Checked = InheritableBoolean.False
                    PrintPreviewControl1.AutoZoom = False
                    ' Zoom 1 with AutoZoom off shows the page at its real size. The one-page and
                    ' two-page modes instead let AutoZoom fit a 1x1 or 1x2 page grid to the
                    ' control.
                    PrintPreviewControl1.Zoom = 1
                Case 1 'one page
                    printPreviewCommands.Commands.Item("cmdZoom100").Checked = InheritableBoolean.False
                    printPreviewCommands.Commands.Item("cmdTwoPages").Checked = InheritableBoolean.False
                    PrintPreviewControl1.AutoZoom = True
                    PrintPreviewControl1.Rows = 1
                    PrintPreviewControl1.Columns = 1
                Case 2 'two pages
                    printPreviewCommands.Commands.Item("cmdZoom100").Checked = InheritableBoolean.False
                    printPreviewCommands.Commands.Item("cmdOnePage").Checked = InheritableBoolean.False
                    PrintPreviewControl1.AutoZoom = True
                    PrintPreviewControl1.Rows = 1
                    PrintPreviewControl1.Columns = 2
            End Select
        End Set
    End Property

#End Region

#Region " Document "
    ''' <summary>
    ''' Get or Set the GridEXPrint document
    ''' </summary>
    Public Property printDocument() As Janus.Windows.GridEX.GridEXPrintDocument
        Get
            ' The cast assumes the preview control only ever holds a GridEXPrintDocument. Another
            ' document type makes this getter throw.
            Return CType(PrintPreviewControl1.Document, GridEXPrintDocument)
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEXPrintDocument)
            PrintPreviewControl1.Document = Value
            ' Reads the document back through the getter so it can prepare its page layout before
            ' the preview first renders it.
            printDocument.PrepareDocument()
        End Set
    End Property

#End Region

#End Region

#Region " Member Functions "

#Region " Show "

    ''' <summary>
    ''' Show the preview form.
    ''' </summary>
    ''' <param name="ownerForm"></param>
    Public Overloads Sub Show(ByVal ownerForm As System.Windows.Forms.Form)

        ' Requires printDocument to be set already, because its FitColumns, PrintHierarchical,
        ' PrintCollapsedRows and GridEX are read while the combos are built. Any failure here is
        ' wrapped and rethrown, and the dialog is not shown.
        Try
            Me.Text = "Print Preview "

            mOwnerForm = ownerForm

            'Columns fit button
            Dim cmd As UICommand = printPreviewCommands.Commands("cmdFittoPage")
            Dim cmbFitToPage As UIComboBox = cmd.GetUIComboBox
            cmbFitToPage.ComboStyle = ComboStyle.DropDownList
            cmbFitToPage.Items.Add("Columns fit to page")
            cmbFitToPage.Items.Add("Columns actual size")
            cmbFitToPage.Items.Add("Columns zoom to fit")

            ' The initial selection is set before AddHandler, so choosing the current value here
            ' does not run the change handler or alter the document.
            Select Case printDocument.FitColumns
                Case FitColumnsMode.NoFit
                    cmbFitToPage.SelectedValue = "Columns actual size"
                Case FitColumnsMode.SizingColumns
                    cmbFitToPage.SelectedValue = "Columns fit to page"
                Case FitColumnsMode.Zooming
                    cmbFitToPage.SelectedValue = "Columns zoom to fit"
            End Select

            AddHandler cmbFitToPage.SelectedItemChanged, AddressOf comboFitToPage_SelectedItemChanged

            ' PrintHierarchical button
            cmd = printPreviewCommands.Commands("cmdPrintHierarchical")
            Dim cmbPrintHierarchical As UIComboBox = cmd.GetUIComboBox
            cmbPrintHierarchical.ComboStyle = ComboStyle.DropDownList
            cmbPrintHierarchical.Items.Add("Groups Expanded")
            cmbPrintHierarchical.Items.Add("Groups Collapsed")
            If printDocument.PrintHierarchical Then
                cmbPrintHierarchical.SelectedValue = "Groups Expanded"
            Else
                cmbPrintHierarchical.SelectedValue = "Groups Collapsed"
            End If

            AddHandler cmbPrintHierarchical.SelectedItemChanged, AddressOf comboPrintHierarchical_SelectedItemChanged

            ' PrintCollapsedRows
            cmd = printPreviewCommands.Commands("cmdPrintCollapsedRows")
            Dim cmbPrintRows As UIComboBox = cmd.GetUIComboBox
            cmbPrintRows.ComboStyle = ComboStyle.DropDownList
            cmbPrintRows.Items.Add("Rows Expanded")
            cmbPrintRows.Items.Add("Rows Collapsed")
            ' If there are no child tables all option have the same functionality
            If printDocument.GridEX.RootTable.ChildTables.Count = 0 Then
                cmbPrintRows.Enabled = False
                cmbPrintRows.SelectedValue = "Rows Collapsed"
            Else
                If printDocument.PrintCollapsedRows Then
                    cmbPrintRows.SelectedValue = "Rows Expanded"
                Else
                    cmbPrintRows.SelectedValue = "Rows Collapsed"
                End If
            End If

            AddHandler cmbPrintRows.SelectedItemChanged, AddressOf comboPrintCollapsedRows_SelectedItemChanged

            Try
                ' A missing or failing document name is ignored, so the name box simply stays at
                ' its previous value.
                cmdDocumentName.ControlValue = printDocument.DocumentName
            Catch ex As Exception

            End Try

            ' Set the initial cursor
            PrintPreviewControl1.Cursor = Gallanex.Common.Utilities.Images.GetEmbeddedCursor(Utilities.Images.CursorNames.ZoomOut)
        Catch ex As Exception

            Throw New Exception("PrintPreview:Show", ex)
        End Try

        Try
            ' Shown modally, so Show does not return until the form closes, whether by rbnClose,
            ' Close or a successful Print.
            MyBase.ShowDialog(mOwnerForm)
        Catch ex As Exception
            Throw New Exception("PrintPreview:Show:mOwnerForm", ex)
        End Try

    End Sub

#End Region

#Region " Helper Functions "

    Private Sub comboFitToPage_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' sender.text is resolved at run time, so this works for any sender with a Text
            ' member. Text matching none of the cases leaves FitColumns as it was, but the
            ' document is still re-prepared and redrawn.
            Select Case sender.text.ToString
                Case "Columns fit to page"
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).FitColumns = FitColumnsMode.SizingColumns
                Case "Columns actual size"
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).FitColumns = FitColumnsMode.NoFit
                Case "Columns zoom to fit"
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).FitColumns = FitColumnsMode.Zooming
            End Select
            ' PrepareDocument must run after FitColumns changes so column widths and the page
            ' layout are recomputed. InvalidatePreview alone would redraw with the old layout.
            CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrepareDocument()
            PrintPreviewControl1.InvalidatePreview()
        Catch ex As Exception
            Throw New Exception("comboFitToPage_SelectedItemChanged", ex)
        End Try
    End Sub

    Private Sub comboPrintCollapsedRows_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Any text other than "Rows Collapsed" counts as expanded. Besides the print flag,
            ' this collapses or expands the records of the source grid itself, so the on-screen
            ' grid changes as well.
            Select Case sender.text.ToString
                Case "Rows Collapsed"
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintCollapsedRows = False
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).GridEX.CollapseRecords()
                Case Else
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintCollapsedRows = True
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).GridEX.ExpandRecords()
            End Select
            PrintPreviewControl1.InvalidatePreview()
        Catch ex As Exception
            Throw New Exception("comboPrintCollapsedRows_SelectedItemChanged", ex)
        End Try
    End Sub
    Private Sub comboPrintHierarchical_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Any text other than "Groups Collapsed" counts as expanded. The source grid's
            ' GroupMode and group expansion are changed to match the print flag, so the visible
            ' grid follows the choice.
            Select Case sender.text.ToString
                Case "Groups Collapsed"
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintHierarchical = False
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).GridEX.GroupMode = GroupMode.Collapsed
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).GridEX.CollapseGroups()
                Case Else
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintHierarchical = True
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).GridEX.GroupMode = GroupMode.Expanded
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).GridEX.ExpandGroups()
            End Select
            PrintPreviewControl1.InvalidatePreview()
        Catch ex As Exception
            Throw New Exception("comboPrintHierarchical_SelectedItemChanged", ex)
        End Try
    End Sub


#End Region

#Region " Ribbon1_CommandClick "

    Private Sub Ribbon1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.Ribbon.CommandEventArgs) Handles Ribbon1.CommandClick
        ' Several keys (save, open, scale, margins, size, export, email) have empty cases and do
        ' nothing when clicked.
        Select Case e.Command.Key
            Case rbnSave.Key
            Case rbnOpen.Key
            Case rbnPageSetup.Key
                PageSetup()
            Case rbnPrint.Key
                Print()
            Case rbnScale.Key
            Case rbnMargins.Key
            Case rbnOrientation.Key
                Orientation()
            Case rbnSize.Key
            Case rbnFirstPage.Key
                PrintPreviewControl1.StartPage = 0
            Case rbPreviousPage.Key
                ' StartPage is zero-based, and this guard keeps it from going below the first
                ' page. Next page adds one with no upper check here.
                If PrintPreviewControl1.StartPage <> 0 Then
                    PrintPreviewControl1.StartPage = PrintPreviewControl1.StartPage - 1
                End If
            Case rbnNextPage.Key
                PrintPreviewControl1.StartPage = PrintPreviewControl1.StartPage + 1
            Case rbnLastPage.Key
                ' NumberOfPages returns a count, so this sets StartPage to the count rather than
                ' to the last zero-based index.
                PrintPreviewControl1.StartPage = NumberOfPages()
            Case rbnZoom.Key
                Zoom()

            Case "cmdZoom100"
                ZoomMode = 0
            Case "cmdOnePage"
                ZoomMode = 1
            Case "cmdTwoPages"
                ZoomMode = 2

            Case rbnExportto.Key
            Case rbnEmail.Key
            Case rbnClose.Key
                Me.Close()
            Case "cmdPrintHierarchical"
                PrintHierarchical()
            Case "cmdPrintCollapsedRows"
                PrintCollapsedRows()
            Case "cmdRefresh"
                RefreshPreview()
        End Select

    End Sub

#End Region

#Region " NumberOfPages "

    ''' <summary>
    ''' Gets the page count by reflection on non-public members of the WinForms PrintPreviewControl.
    ''' It first forces CalculatePageInfo, then reads the pageInfo array it fills. If either member
    ''' name is absent from the running framework, GetMethod or GetField returns Nothing and the
    ''' next line throws.
    ''' </summary>
    Private Function NumberOfPages() As Integer

        Dim pccType As Type = GetType(PrintPreviewControl)

        ' We're going to call the PrintPreviewControl's private method CalculatePageInfo
        ' in order to get the page information. This gives us the PreviewPageInfo[] array.
        Dim miCalculatePageInfo As System.Reflection.MethodInfo = pccType.GetMethod("CalculatePageInfo", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        miCalculatePageInfo.Invoke(PrintPreviewControl1, Nothing)

        ' The control keeps the page information in its private pageInfo array.
        Dim fiPageInfo As System.Reflection.FieldInfo = pccType.GetField("pageInfo", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        Dim ppi() As PreviewPageInfo = CType(fiPageInfo.GetValue(PrintPreviewControl1), PreviewPageInfo())

        ' One PreviewPageInfo per rendered page, so a three-page preview returns 3.
        Return ppi.Length

    End Function

#End Region

#Region " Orientation "

    Private Sub Orientation()

        ' Flips between portrait and landscape on the document's default page settings.
        PrintPreviewControl1.Document.DefaultPageSettings.Landscape = Not (PrintPreviewControl1.Document.DefaultPageSettings.Landscape)

        ' Reassigning the stored original rebuilds the thumbnail from the new printable width,
        ' which is the paper height once landscape. That also resets the top margin to the new
        ' thumbnail height. Nothing happens here when no header image was ever set.
        HeaderImage = _HeaderImageOriginal

        PrintPreviewControl1.InvalidatePreview()
    End Sub

#End Region

#Region " RefreshPreview "

    Private Sub RefreshPreview()
        ' Copies the text typed in the name box into DocumentName. PrintPage reads that name back
        ' into the centre page header.
        CType(PrintPreviewControl1.Document, GridEXPrintDocument).DocumentName = CType(Me.cmdDocumentName.ControlValue, String)
        PrintPreviewControl1.InvalidatePreview()
    End Sub

#End Region

#Region " Zoom "

    Private Sub Zoom()
        ' Toggles between actual size, shown with the zoom-out cursor, and fit one page, shown
        ' with the zoom-in cursor. Unlike ZoomMode, it does not update _ZoomMode or the command
        ' checks.
        If PrintPreviewControl1.AutoZoom Then
            PrintPreviewControl1.Cursor = Gallanex.Common.Utilities.Images.GetEmbeddedCursor(Utilities.Images.CursorNames.ZoomOut)
            PrintPreviewControl1.AutoZoom = False
            PrintPreviewControl1.Zoom = 1
        Else
            PrintPreviewControl1.Cursor = Gallanex.Common.Utilities.Images.GetEmbeddedCursor(Utilities.Images.CursorNames.ZoomIn)
            PrintPreviewControl1.AutoZoom = True
            PrintPreviewControl1.Rows = 1
            PrintPreviewControl1.Columns = 1
        End If
    End Sub

#End Region

#Region " PrintCollapsedRows "

    ''' <summary>
    ''' Toggles only the document flag and redraws. Unlike the combo handler, it does not expand or
    ''' collapse records in the source grid.
    ''' </summary>
    Private Sub PrintCollapsedRows()

        If CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintCollapsedRows Then
            CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintCollapsedRows = False
        Else
            CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintCollapsedRows = True
        End If
        PrintPreviewControl1.InvalidatePreview()

    End Sub

#End Region

#Region " PrintHierarchical "

    ''' <summary>
    ''' Toggles the hierarchical print flag and redraws. Failures are logged rather than rethrown,
    ''' so a click that fails just leaves the preview unchanged.
    ''' </summary>
    Private Sub PrintHierarchical()

        Try
            If CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintHierarchical Then
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintHierarchical = False
            Else
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintHierarchical = True
            End If
            PrintPreviewControl1.InvalidatePreview()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PrintHierarchical")

        End Try

    End Sub

#End Region

#Region " Print "

    Private Sub Print()

        Try
            ' Prepares the layout again so the dialog's page range reflects the current fit,
            ' margins and orientation.
            CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrepareDocument()

            PrintDialog1.Document = PrintPreviewControl1.Document
            ' Copies the preview's margins into the printer settings' default page settings, so a
            ' page setup made in the preview also applies to the printer.
            PrintPreviewControl1.Document.PrinterSettings.DefaultPageSettings.Margins = PrintPreviewControl1.Document.DefaultPageSettings.Margins
            PrintDialog1.PrinterSettings.FromPage = CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrinterSettings.FromPage
            PrintDialog1.PrinterSettings.ToPage = CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrinterSettings.ToPage
            PrintDialog1.PrinterSettings.MinimumPage = CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrinterSettings.MinimumPage
            PrintDialog1.PrinterSettings.MaximumPage = CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrinterSettings.MaximumPage

            ' Lets the user print a page range or a selection, but not to a file.
            PrintDialog1.AllowSomePages = True
            PrintDialog1.AllowSelection = True
            PrintDialog1.AllowPrintToFile = False
            PrintDialog1.PrintToFile = False

            PrintDialog1.ShowHelp = False
            PrintDialog1.ShowNetwork = True

            Dim oResult As System.Windows.Forms.DialogResult

            oResult = PrintDialog1.ShowDialog()

            ' Prints only on OK, using the printer the user picked, and then closes the preview.
            ' Cancel leaves the preview open.
            If oResult = Windows.Forms.DialogResult.OK Then
                PrintPreviewControl1.Document.PrinterSettings = PrintDialog1.PrinterSettings
                PrintPreviewControl1.Document.Print()

                Me.Close()
            End If

        Catch ex As Exception
            ' A message of exactly "The RPC server is unavailable" is 29 characters, so it passes
            ' the length check and shows a warning instead of an error. Any other exception is
            ' rethrown.
            If ex.Message.Length > 28 Then
                If ex.Message = "The RPC server is unavailable" Then
                    System.Windows.Forms.MessageBox.Show("The printer is not avialable at this time.", "Print", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    Throw ex
                End If
            Else
                Throw ex
            End If
        End Try
    End Sub
#End Region

#Region " PrintPage "

    ''' <summary>
    ''' Runs for each page of GridEXPrintDocument1. It sets a "Page n of m" right footer and puts
    ''' the document name, read at run time from the sender, in the centre header.
    ''' </summary>
    Friend Sub PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles GridEXPrintDocument1.PrintPage
        GridEXPrintDocument1.PageFooterRight = "Page " & GridEXPrintDocument1.Page & " of " & GridEXPrintDocument1.TotalPages
        GridEXPrintDocument1.PageHeaderCenter = sender.documentName

        If HeaderImage IsNot Nothing Then
            Dim bIgnoreWrapMode As Boolean = True
            ' set attributes for clamping just inside original image boundaries
            Dim ia As ImageAttributes = New ImageAttributes()
            ' Clamp keeps the draw from sampling outside the source image, which would otherwise
            ' let wrapped pixels bleed into the edges.
            ia.SetWrapMode(WrapMode.Clamp)
            ' Note that in order to get things to line up properly, I'm going to
            ' allow for overzoom - preserving the source rectangle of the source image
            ' and putting the destination at the position
            ' on the printer page where I want it to show up. 
            Dim targetrect As Rectangle = New Rectangle(PrintPreviewControl1.Document.DefaultPageSettings.Margins.Left, DefaultMarginTop, HeaderImage.Width, HeaderImage.Height)
            Dim targetrectf As RectangleF = New Rectangle(PrintPreviewControl1.Document.DefaultPageSettings.Margins.Left, DefaultMarginTop, HeaderImage.Width, HeaderImage.Height)

            ' A gray box of the same size is filled first, so any transparent parts of the image
            ' show gray.
            e.Graphics.FillRectangle(Brushes.Gray, targetrect)
            ' the warning covers the case where the image is positioned where
            ' there exists a partial pixel offset. The warning essentially warns
            ' that clamp may result in slightly translucent color on the border in that
            ' case rather than clamping the solid color. To avoid this, can use
            ' wrapmode.tileflipXY. 
            e.Graphics.DrawImage(HeaderImage, targetrect, 0, 0, HeaderImage.Width, HeaderImage.Height, GraphicsUnit.Pixel, ia)
            ' The ImageAttributes object is disposed once the draw is done, since a new one is
            ' made for each page.
            ia.Dispose()
        End If

    End Sub

#End Region

#Region " Page Setup "

    Private Sub PageSetup()

        Try
            Dim pgStp As New PageSetupDialog()
            ' The dialog edits the document's own PageSettings object and writes the result back
            ' on OK.
            Dim sCurrentSettings As PageSettings = PrintPreviewControl1.Document.DefaultPageSettings
            pgStp.PageSettings = sCurrentSettings

            If pgStp.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                PrintPreviewControl1.Document.DefaultPageSettings = pgStp.PageSettings
                ' The header distance sits just inside the top margin. A margin under 50 gets 5
                ' less (40 gives 35), and any other gets 10 less (100 gives 90).
                If PrintPreviewControl1.Document.DefaultPageSettings.Margins.Top < 50 Then
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).HeaderDistance = PrintPreviewControl1.Document.DefaultPageSettings.Margins.Top - 5
                Else
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).HeaderDistance = PrintPreviewControl1.Document.DefaultPageSettings.Margins.Top - 10
                End If

                ' The footer distance is the bottom margin minus 10, with a floor of 20. A bottom
                ' margin of 25 gives 15, which is raised to 20.
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).FooterDistance = PrintPreviewControl1.Document.DefaultPageSettings.Margins.Bottom - 10
                If CType(PrintPreviewControl1.Document, GridEXPrintDocument).FooterDistance < 20 Then
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).FooterDistance = 20
                End If

                ' Rebuilds the header thumbnail for the new paper size, orientation and side
                ' margins. When an image exists, this replaces the chosen top margin with the
                ' thumbnail height after the header distance has already been computed from the
                ' chosen value.
                HeaderImage = _HeaderImageOriginal

                PrintPreviewControl1.InvalidatePreview()

            End If

        Catch ex As Exception
            Throw (ex)
        End Try

    End Sub

#End Region

#Region " LoadPageSettings "

    ''' <summary>
    ''' Reads settings through the late-bound GetValue, treating an empty string as "not saved".
    ''' Each group has its own Try, so one bad value is logged and later groups still load.
    ''' Everything except zoom mode and the command checks goes to GridEXPrintDocument1, not to
    ''' whichever document printDocument holds.
    ''' </summary>
    Friend Sub LoadPageSettings(ByVal oPreferences As Object, ByVal mGridName As String, ByVal oPreview As frmPrintPreview)
        'FIXED: Print Preview F18

        Try

            Try
                If oPreferences.GetValue(mGridName & "_PrintZoomMode") <> String.Empty Then
                    oPreview.ZoomMode = CType(oPreferences.GetValue(mGridName & "_PrintZoomMode"), Integer)
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "LoadPageSettings:ZoomMode")
            End Try

            ' The Portrait & Landscape sizes used to be hard coded
            ' If a user changes the value in the Preferences
            ' Default values were INCORRECT for Landscape
            Dim iMarginLeft As Integer = 50
            ' Defaults of 50 on every side. The four reads share one Try, so the first failing
            ' read leaves it and all later sides at 50.
            Dim iMarginRight As Integer = 50
            Dim iMarginTop As Integer = 50
            Dim iMarginBottom As Integer = 50
            Try
                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginLeft") <> String.Empty, True, False) Then iMarginLeft = CType(oPreferences.GetValue(mGridName & "_PrintMarginLeft"), Integer)
                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginRight") <> String.Empty, True, False) Then iMarginRight = CType(oPreferences.GetValue(mGridName & "_PrintMarginRight"), Integer)
                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginTop") <> String.Empty, True, False) Then iMarginTop = CType(oPreferences.GetValue(mGridName & "_PrintMarginTop"), Integer)
                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginBottom") <> String.Empty, True, False) Then iMarginBottom = CType(oPreferences.GetValue(mGridName & "_PrintMarginBottom"), Integer)

            Catch ex As Exception
            End Try

            Dim margin As New Drawing.Printing.Margins(iMarginLeft, iMarginRight, iMarginTop, iMarginBottom)
            GridEXPrintDocument1.DefaultPageSettings.Margins = margin

            ' Save Header distance based on Margin
            If iMarginTop < 50 Then
                GridEXPrintDocument1.HeaderDistance = iMarginTop - 5
            Else
                GridEXPrintDocument1.HeaderDistance = iMarginTop - 10
            End If

            GridEXPrintDocument1.FooterDistance = iMarginBottom - 10
            If GridEXPrintDocument1.FooterDistance < 20 Then
                GridEXPrintDocument1.FooterDistance = 20
            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadPageSettings:Margins")
        End Try

        Try

            Dim sPageName As String = "Letter (8.5"" x 11"")"
            ' The defaults describe US Letter in hundredths of an inch (850 x 1100) with raw kind
            ' 1. Each saved value only replaces its own default.
            Dim iWidth As Integer = 850
            Dim iHeight As Integer = 1100
            Dim iPaperKind As Integer = 1

            Try
                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperName") <> String.Empty, True, False) Then sPageName = CType(oPreferences.GetValue(mGridName & "_PrintPaperName"), String)
                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperSizeWidth") <> String.Empty, True, False) Then iWidth = CType(oPreferences.GetValue(mGridName & "_PrintPaperSizeWidth"), Integer)
                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperSizeHeight") <> String.Empty, True, False) Then iHeight = CType(oPreferences.GetValue(mGridName & "_PrintPaperSizeHeight"), Integer)
            Catch ex As Exception

            End Try
            Dim oPaperSize As New PaperSize(sPageName, iWidth, iHeight)
            ' The raw kind defaults to 1 and is only replaced by a saved value. This runs in its
            ' own Try, so a bad raw kind keeps 1 while the name and size still apply.
            oPaperSize.RawKind = 1
            Try
                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperRawKind") <> String.Empty, True, False) Then oPaperSize.RawKind = CType(oPreferences.GetValue(mGridName & "_PrintPaperRawKind"), Integer)
            Catch ex As Exception

            End Try


            GridEXPrintDocument1.DefaultPageSettings.PaperSize = oPaperSize

        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "LoadPageSettings:PaperSize " & mGridName)

        End Try

        Try

            ' Landscape only when the saved text is exactly "TRUE". A missing or other value gives
            ' portrait.
            GridEXPrintDocument1.DefaultPageSettings.Landscape = CType(IIf(oPreferences.GetValue(mGridName & "_PrintLandscape") = "TRUE", True, False), Boolean)

        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "LoadPageSettings:LandScape " & mGridName)

        End Try

        Try

            If oPreferences.GetValue(mGridName & "_PrintFitMode") <> String.Empty Then

                ' The stored number is cast straight to FitColumnsMode, so the numbers
                ' SavePageSettings writes must match the enum's own values for a setting to come
                ' back unchanged. With nothing saved, columns are sized to fit the page.
                GridEXPrintDocument1.FitColumns = CType(oPreferences.GetValue(mGridName & "_PrintFitMode"), Global.Janus.Windows.GridEX.FitColumnsMode)

            Else

                GridEXPrintDocument1.FitColumns = FitColumnsMode.SizingColumns

            End If

            ' Both flags are set to fixed values here, and the saved _PrintHierarchical and
            ' _PrintCollapsedRows keys are not read. The command checks below therefore always
            ' start as hierarchical on and collapsed rows off.
            GridEXPrintDocument1.PrintHierarchical = True
            GridEXPrintDocument1.PrintCollapsedRows = False

            ' PrintHierarchical button
            If GridEXPrintDocument1.PrintHierarchical Then
                oPreview.cmdPrintHierarchical.Checked = InheritableBoolean.True
            Else
                oPreview.cmdPrintHierarchical.Checked = InheritableBoolean.False
            End If


            If GridEXPrintDocument1.PrintCollapsedRows Then
                oPreview.cmdPrintCollapsedRows.Checked = InheritableBoolean.True
            Else
                oPreview.cmdPrintCollapsedRows.Checked = InheritableBoolean.False
            End If


            GridEXPrintDocument1.CardColumnsPerPage = 1

        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "LoadPageSettings:GridExSettings " & mGridName)

        End Try

    End Sub

#End Region

#Region " SavePageSettings "

    ''' <summary>
    ''' Writes every print setting under the grid name plus a suffix. Booleans go as "TRUE" or
    ''' "FALSE" and numbers mostly as strings, matching what LoadPageSettings compares and converts.
    ''' A failure part-way is logged, and keys already written stay written.
    ''' </summary>
    Friend Sub SavePageSettings(ByVal oPrefClass As Object, ByVal mGridName As String, ByVal oPreview As frmPrintPreview)

        Try

            oPrefClass.SetValue(mGridName & "_PrintZoomMode", oPreview.ZoomMode)

            ' The fit mode is saved as 0 for no fit, 2 for sizing columns and 1 for zooming. Load
            ' casts these numbers directly back to FitColumnsMode.
            Select Case GridEXPrintDocument1.FitColumns
                Case FitColumnsMode.NoFit
                    oPrefClass.SetValue(mGridName & "_PrintFitMode", 0)
                Case FitColumnsMode.SizingColumns
                    oPrefClass.SetValue(mGridName & "_PrintFitMode", 2)
                Case FitColumnsMode.Zooming
                    oPrefClass.SetValue(mGridName & "_PrintFitMode", 1)
            End Select

            oPrefClass.SetValue(mGridName & "_PrintLandscape", IIf(GridEXPrintDocument1.DefaultPageSettings.Landscape, "TRUE", "FALSE"))
            oPrefClass.SetValue(mGridName & "_PrintHierarchical", IIf(GridEXPrintDocument1.PrintHierarchical, "TRUE", "FALSE"))
            oPrefClass.SetValue(mGridName & "_PrintCollapsedRows", IIf(GridEXPrintDocument1.PrintCollapsedRows, "TRUE", "FALSE"))

            oPrefClass.SetValue(mGridName & "_PrintMarginLeft", GridEXPrintDocument1.DefaultPageSettings.Margins.Left.ToString())
            oPrefClass.SetValue(mGridName & "_PrintMarginRight", GridEXPrintDocument1.DefaultPageSettings.Margins.Right.ToString())
            oPrefClass.SetValue(mGridName & "_PrintMarginTop", GridEXPrintDocument1.DefaultPageSettings.Margins.Top.ToString())
            oPrefClass.SetValue(mGridName & "_PrintMarginBottom", GridEXPrintDocument1.DefaultPageSettings.Margins.Bottom.ToString())

            oPrefClass.SetValue(mGridName & "_PrintPaperName", GridEXPrintDocument1.DefaultPageSettings.PaperSize.PaperName)
            oPrefClass.SetValue(mGridName & "_PrintPaperSizeWidth", GridEXPrintDocument1.DefaultPageSettings.PaperSize.Width.ToString())
            oPrefClass.SetValue(mGridName & "_PrintPaperSizeHeight", GridEXPrintDocument1.DefaultPageSettings.PaperSize.Height.ToString())
            oPrefClass.SetValue(mGridName & "_PrintPaperRawKind", GridEXPrintDocument1.DefaultPageSettings.PaperSize.RawKind.ToString)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SavePageSettings: " & mGridName)
        End Try

    End Sub

#End Region

#Region " HeaderImage "

    ''' <summary>
    ''' The setter ignores Nothing and keeps the previous thumbnail. Because the condition compares
    ''' the field with itself, it is true whenever reached, so every non-null value becomes the
    ''' stored original. Orientation and PageSetup pass that original back in to rebuild the
    ''' thumbnail.
    ''' </summary>
    Public Property HeaderImage() As Image
        Get
            Return _HeaderImage
        End Get
        Set(ByVal Value As Image)

            If Not (Value Is Nothing) Then

                If _HeaderImageOriginal Is _HeaderImageOriginal Then
                    _HeaderImageOriginal = Value
                End If

                ' The printable width is the paper width across the page minus both side margins.
                ' Letter portrait with 50 margins gives 850 - 50 - 50 = 750, and landscape gives
                ' 1100 - 100 = 1000.
                Dim PageWidthSize As Integer = 0
                'Margins accounted for
                If PrintPreviewControl1.Document.DefaultPageSettings.Landscape Then
                    PageWidthSize = PrintPreviewControl1.Document.DefaultPageSettings.PaperSize.Height

                Else
                    PageWidthSize = PrintPreviewControl1.Document.DefaultPageSettings.PaperSize.Width

                End If
                PageWidthSize = PageWidthSize - PrintPreviewControl1.Document.DefaultPageSettings.Margins.Left
                PageWidthSize = PageWidthSize - PrintPreviewControl1.Document.DefaultPageSettings.Margins.Right

                ' The thumbnail is built from the original at the printable width, so rescaling
                ' always starts from the unscaled image. This needs a document on the preview
                ' control, because the page settings are read from it.
                _HeaderImage = Gallanex.Common.Utilities.Images.CreateThumbNail(_HeaderImageOriginal, PageWidthSize)
                ' Pushes the grid below the header by setting the top margin to the drawn image's
                ' height plus DefaultMarginTop.
                PrintPreviewControl1.Document.DefaultPageSettings.Margins.Top = _HeaderImage.Height + DefaultMarginTop

            End If

        End Set
    End Property

#End Region

#End Region

End Class
