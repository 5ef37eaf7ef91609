' Shows a GridEX print document in a modal preview form whose ribbon and toolbar combos change
' zoom, page navigation, orientation, page setup, column fitting, grouping and row expansion, and
' then print. Each change writes to the document behind PrintPreviewControl1 and then calls
' InvalidatePreview; some changes also call PrepareDocument so the preview is rebuilt. A header
' image is scaled to the printable width, and the top margin is enlarged to make room for it.
' PrintPage draws that image and fills in the page header and footer on each page.
' LoadPageSettings and SavePageSettings move margins, paper, orientation, zoom and fit mode to and
' from a late-bound preference store under keys prefixed with the grid name.
Imports System.Drawing.Drawing2D
Imports Gallanex.Common.Utilities
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Partial Public Class frmPrintPreview

#Region "Variables and Objects"
#Region "Private Variables"
    ''' <summary>
    ''' Owner passed to ShowDialog, so the preview opens modal over the calling form.
    ''' </summary>
    Private mOwnerForm As Form

    ''' <summary>
    ''' Vertical offset of the header image on the page. It is also added to the thumbnail height
    ''' when the top margin is recomputed, so with 0 the image starts at the page edge.
    ''' </summary>
    Private DefaultMarginTop As Integer = 0
    ''' <summary>
    ''' Scaled copy that is drawn on each page. It is rebuilt from _HeaderImageOriginal whenever the
    ''' printable width may have changed.
    ''' </summary>
    Private _HeaderImage As Image
    ''' <summary>
    ''' Unscaled source image, kept so each rescale starts from full resolution rather than from an
    ''' earlier thumbnail.
    ''' </summary>
    Private _HeaderImageOriginal As Image


#End Region
#Region "Public Properities"
    Public Property HeaderImage() As Image
        Get
            Return _HeaderImage
        End Get
        Set(ByVal value As Image)
            If value IsNot Nothing Then
                If _HeaderImageOriginal Is _HeaderImageOriginal Then
                    _HeaderImageOriginal = value
                End If
                'get thumbnail
                Dim defaultImageWidth As Integer = 0

                ' Printable width follows the paper's long side in landscape. Letter (850 x 1100)
                ' with 50 left and right margins gives 850-100 = 750 in portrait and 1100-100 =
                ' 1000 in landscape.
                If PrintPreviewControl1.Document.DefaultPageSettings.Landscape Then
                    defaultImageWidth = PrintPreviewControl1.Document.DefaultPageSettings.PaperSize.Height
                Else
                    defaultImageWidth = PrintPreviewControl1.Document.DefaultPageSettings.PaperSize.Width
                End If

                defaultImageWidth -= PrintPreviewControl1.Document.DefaultPageSettings.Margins.Left
                defaultImageWidth -= PrintPreviewControl1.Document.DefaultPageSettings.Margins.Right

                ' Orientation and PageSetup assign _HeaderImageOriginal back to this property, so
                ' the thumbnail is recreated for the new width from the unscaled source. A Nothing
                ' value skips all of this and leaves the current image and margin as they are.
                _HeaderImage = Images.CreateThumbNail(_HeaderImageOriginal, defaultImageWidth)
                'overright top margin based on image width
                PrintPreviewControl1.Document.DefaultPageSettings.Margins.Top = _HeaderImage.Height + DefaultMarginTop
            End If
        End Set
    End Property
    ''' <summary>
    ''' Page-view mode: 0 is actual size, 1 is one page fitted to the window, and 2 is two pages
    ''' side by side. The value is persisted as _PrintZoomMode. Values outside 0 to 2 are stored but
    ''' change nothing on screen.
    ''' </summary>
    Friend Property ZoomMode() As Int32
        Get
            Return _ZoomMode
        End Get
        Set(ByVal value As Int32)
            _ZoomMode = value
            ' Each case unchecks the other two zoom commands, so the toolbar behaves like a radio
            ' group. The clicked command keeps its own checked state.
            Select Case value
                Case 0
                    Me.printPreviewCommands.Commands("cmdOnePage").Checked = Janus.Windows.UI.InheritableBoolean.False
                    Me.printPreviewCommands.Commands("cmdTwoPages").Checked = Janus.Windows.UI.InheritableBoolean.False
                    Me.PrintPreviewControl1.AutoZoom = False
                    Me.PrintPreviewControl1.Zoom = 1
                Case 1
                    Me.printPreviewCommands.Commands("cmdZoom100").Checked = Janus.Windows.UI.InheritableBoolean.False
                    Me.printPreviewCommands.Commands("cmdTwoPages").Checked = Janus.Windows.UI.InheritableBoolean.False
                    Me.PrintPreviewControl1.AutoZoom = True
                    Me.PrintPreviewControl1.Rows = 1
                    Me.PrintPreviewControl1.Columns = 1
                Case 2
                    Me.printPreviewCommands.Commands("cmdZoom100").Checked = Janus.Windows.UI.InheritableBoolean.False
                    Me.printPreviewCommands.Commands("cmdOnePage").Checked = Janus.Windows.UI.InheritableBoolean.False
                    Me.PrintPreviewControl1.AutoZoom = True
                    Me.PrintPreviewControl1.Rows = 1
                    Me.PrintPreviewControl1.Columns = 2
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Assigning a document immediately runs PrepareDocument so the preview has laid-out pages. The
    ''' getter returns the control's document as a GridEXPrintDocument, relying on late conversion.
    ''' </summary>
    Public Property printDocument() As Janus.Windows.GridEX.GridEXPrintDocument
        Get
            Return PrintPreviewControl1.Document
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEXPrintDocument)
            PrintPreviewControl1.Document = value
            Me.printDocument.PrepareDocument()
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Backing value for ZoomMode. It is only read back through the property, for example when
    ''' saving preferences.
    ''' </summary>
    Private _ZoomMode As Int32
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Public Methods"
    ''' <summary>
    ''' Fills the three toolbar combos, selects the entries that match the document's current
    ''' settings, and then shows the form modally. The setup must run after printDocument is
    ''' assigned, because it reads FitColumns, PrintHierarchical, PrintCollapsedRows and the grid's
    ''' child tables.
    ''' </summary>
    Public Sub Show(ByVal ownerForm As Form)
        Try
            Me.Text = "Print Preview "
            mOwnerForm = ownerForm


            'did not seem like the grid should have to do this.
            'setup the toolbar items (combos)
            'Fit to Page
            Dim Fit2Page As UIComboBox = printPreviewCommands.Commands("cmdFittoPage").GetUIComboBox
            Fit2Page.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
            Fit2Page.Items.Add("Columns fit to page")
            Fit2Page.Items.Add("Columns actual size")
            Fit2Page.Items.Add("Columns zoom to fit")

            ' A FitColumns value not listed here leaves the combo with no selection.
            Select Case printDocument.FitColumns
                Case FitColumnsMode.SizingState
                    Fit2Page.SelectedValue = "Columns actual size"
                Case FitColumnsMode.FitSortedWidth
                    Fit2Page.SelectedValue = "Columns fit to page"
                Case FitColumnsMode.ZoomToFit
                    Fit2Page.SelectedValue = "Columns zoom to fit"
            End Select

            ' Handlers are attached only after the initial selection, so setting SelectedValue
            ' above does not trigger a re-prepare or a grid expand or collapse.
            AddHandler Fit2Page.SelectedItemChanged, AddressOf comboFitToPage_SelectedItemChanged


            'Hierarchy
            Dim comboPrintHierarchical As UIComboBox = printPreviewCommands.Commands("cmdPrintHierarchical").GetUIComboBox
            comboPrintHierarchical.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
            comboPrintHierarchical.Items.Add("Groups Expanded")
            comboPrintHierarchical.Items.Add("Groups Collapsed")
            If printDocument.PrintHierarchical Then
                comboPrintHierarchical.SelectedValue = "Groups Expanded"
            Else
                comboPrintHierarchical.SelectedValue = "Groups Collapsed"
            End If

            AddHandler comboPrintHierarchical.SelectedItemChanged, AddressOf comboPrintHierarchical_SelectedItemChanged

            'Collapsed Rows
            Dim comboPrintCollapsedRows As UIComboBox = printPreviewCommands.Commands("cmdPrintCollapsedRows").GetUIComboBox
            comboPrintCollapsedRows.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
            comboPrintCollapsedRows.Items.Add("Rows Expanded")
            comboPrintCollapsedRows.Items.Add("Rows Collapsed")
            ' A grid with no child tables has no child rows to expand, so the choice is fixed at
            ' "Rows Collapsed" and disabled.
            If printDocument.GridEX.RootTable.ChildTables.Count = 0 Then
                comboPrintCollapsedRows.Enabled = False
                comboPrintCollapsedRows.SelectedValue = "Rows Collapsed"
            Else
                If printDocument.PrintCollapsedRows Then
                    comboPrintCollapsedRows.SelectedValue = "Rows Expanded"
                Else
                    comboPrintCollapsedRows.SelectedValue = "Rows Collapsed"
                End If
            End If
            'ended setting up toolbar combos
            AddHandler comboPrintCollapsedRows.SelectedItemChanged, AddressOf comboPrintCollapsedRows_SelectedItemChanged
            'document name
            Try
                ' A failure to read the document name is ignored, so the name box can stay empty
                ' without aborting setup.
                cmdDocumentName.ControlValue = CType(Me.printDocument, System.Drawing.Printing.PrintDocument).DocumentName
            Catch ex As Exception

            End Try
            PrintPreviewControl1.Cursor = Images.GetEmbeddedCursor(Images.CursorNames.Magnifier)
        Catch ex As Exception
            ' Setup failures are wrapped with a label naming this method. Dialog failures are
            ' wrapped separately below, so the label shows which stage failed.
            Throw New Exception("PrintPreview:Show", ex)
        End Try
        Try
            Me.ShowDialog(mOwnerForm)
        Catch ex As Exception
            Throw New Exception("PrintPreview:Show:mOwnerForm", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Maps the selected label to a FitColumnsMode. Unknown text leaves the mode unchanged but
    ''' still re-prepares. PrepareDocument must run before InvalidatePreview, because column fitting
    ''' changes the page layout and not just the repaint.
    ''' </summary>
    Private Sub comboFitToPage_SelectedItemChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' sender is late-bound, so any sender without a text member fails here and is
            ' rewrapped below.
            Dim comboItem As String = sender.text.ToString
            If comboItem = "Columns fit to page" Then
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).FitColumns = FitColumnsMode.FitSortedWidth
            ElseIf comboItem = "Columns actual size" Then
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).FitColumns = FitColumnsMode.SizingState
            ElseIf comboItem = "Columns zoom to fit" Then
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).FitColumns = FitColumnsMode.ZoomToFit
            End If
            CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrepareDocument()
            PrintPreviewControl1.InvalidatePreview()
        Catch ex As Exception
            Throw New Exception("comboFitToPage_SelectedItemChanged", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Anything other than "Rows Collapsed" is treated as expanded. The source grid's records are
    ''' also collapsed or expanded, so the printed rows match the flag.
    ''' </summary>
    Private Sub comboPrintCollapsedRows_SelectedItemChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim comboItem As String = sender.text.ToString
            If comboItem = "Rows Collapsed" Then
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintCollapsedRows = False
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).GridEX.CollapseRecords()
            Else
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintCollapsedRows = True
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).GridEX.ExpandRecords()
            End If
            PrintPreviewControl1.InvalidatePreview()
        Catch ex As Exception
            Throw New Exception("comboPrintCollapsedRows_SelectedItemChanged", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Switches the grid between collapsed and expandable grouping and collapses or expands its
    ''' groups, along with the document's PrintHierarchical flag. These changes act on the grid the
    ''' document prints from, not on a copy.
    ''' </summary>
    Private Sub comboPrintHierarchical_SelectedItemChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim comboItem As String = sender.text.ToString
            If comboItem = "Groups Collapsed" Then
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintHierarchical = False
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).GridEX.GroupMode = GroupMode.Collapsed
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).GridEX.CollapseGroups()
            Else
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintHierarchical = True
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).GridEX.GroupMode = GroupMode.Expandable
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).GridEX.ExpandGroups()
            End If
            PrintPreviewControl1.InvalidatePreview()
        Catch ex As Exception
            Throw New Exception("comboPrintHierarchical_SelectedItemChanged", ex)
        End Try
    End Sub
#End Region

#Region "Preview Toolbar"
    ''' <summary>
    ''' Dispatches ribbon and toolbar commands by key. Keys with an empty case are accepted and do
    ''' nothing. The zoom and toggle commands are matched by literal key strings rather than by
    ''' ribbon items.
    ''' </summary>
    Private Sub Ribbon1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.Ribbon.CommandEventArgs) Handles Ribbon1.CommandClick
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
                Me.PrintPreviewControl1.StartPage = 0

            Case rbPreviousPage.Key
                ' Keeps StartPage from going below the first page. Moving forward has no bound
                ' check here.
                If Me.PrintPreviewControl1.StartPage <> 0 Then
                    Me.PrintPreviewControl1.StartPage -= 1
                End If
            Case rbnNextPage.Key
                Me.PrintPreviewControl1.StartPage += 1
            Case rbnLastPage.Key
                ' NumberOfPages forces page calculation first, so this reflects the document's
                ' current layout.
                Me.PrintPreviewControl1.StartPage = NumberOfPages()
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
    ''' <summary>
    ''' Gets the page count by reflection, because PrintPreviewControl does not expose it publicly.
    ''' It calls the non-public CalculatePageInfo so pages are generated, then reads the length of
    ''' the private pageInfo array. If either member is not found, the Invoke or GetValue call fails
    ''' on Nothing.
    ''' </summary>
    Private Function NumberOfPages() As Integer
        Dim pvcType As Type = GetType(PrintPreviewControl)
        Dim pageInfoMI As Reflection.MethodInfo
        pageInfoMI = pvcType.GetMethod("CalculatePageInfo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        pageInfoMI.Invoke(PrintPreviewControl1, Nothing)

        Dim pageInfo() As System.Drawing.Printing.PreviewPageInfo
        Dim pageInfoFI As Reflection.FieldInfo = pvcType.GetField("pageInfo", System.Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        pageInfo = CType(pageInfoFI.GetValue(PrintPreviewControl1), System.Drawing.Printing.PreviewPageInfo())

        Return pageInfo.Length
    End Function
    ''' <summary>
    ''' Flipping orientation swaps which paper side is the printable width. Reassigning the original
    ''' header image rescales it and resets the top margin, for example from 750 to 1000 wide on
    ''' Letter with 50 margins.
    ''' </summary>
    Private Sub Orientation()
        PrintPreviewControl1.Document.DefaultPageSettings.Landscape = Not PrintPreviewControl1.Document.DefaultPageSettings.Landscape
        Me.HeaderImage = _HeaderImageOriginal
        PrintPreviewControl1.InvalidatePreview()
    End Sub
    ''' <summary>
    ''' Copies the edited name into DocumentName. PrintPage reads this name back as the page header
    ''' center, so the preview shows the new title after invalidation.
    ''' </summary>
    Private Sub RefreshPreview()
        CType(PrintPreviewControl1.Document, GridEXPrintDocument).DocumentName = CStr(cmdDocumentName.ControlValue)
        PrintPreviewControl1.InvalidatePreview()
    End Sub
    ''' <summary>
    ''' Toggles between actual size (zoom 1) and auto-zoom with one page. The cursor is swapped to
    ''' the matching magnifier image. ZoomMode and the zoom command checks are not updated by this
    ''' path.
    ''' </summary>
    Private Sub Zoom()
        If PrintPreviewControl1.AutoZoom Then
            PrintPreviewControl1.Cursor = Images.GetEmbeddedCursor(Images.CursorNames.Magnifier)
            PrintPreviewControl1.AutoZoom = False
            PrintPreviewControl1.Zoom = 1
        Else
            PrintPreviewControl1.Cursor = Images.GetEmbeddedCursor(Images.CursorNames.MagnifierPlus)
            PrintPreviewControl1.AutoZoom = True
            PrintPreviewControl1.Rows = 1
            PrintPreviewControl1.Columns = 1

        End If
    End Sub
    ''' <summary>
    ''' Toggles the document flag only. Unlike the combo handler, it neither expands nor collapses
    ''' the grid's records.
    ''' </summary>
    Private Sub PrintCollapsedRows()
        If CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintCollapsedRows Then
            CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintCollapsedRows = False
        Else
            CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrintCollapsedRows = True
        End If
        PrintPreviewControl1.InvalidatePreview()
    End Sub
    ''' <summary>
    ''' Toggles the document flag without changing the grid's group mode. Errors are logged here
    ''' instead of rethrown.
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
    ''' <summary>
    ''' Prepares the document, copies its page range and preview margins into the print dialog, and
    ''' prints only when the user confirms. The form closes after a successful print.
    ''' </summary>
    Private Sub Print()
        Try
            CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrepareDocument()
            PrintDialog1.Document = PrintPreviewControl1.Document
            ' The preview's margins, including any top margin enlarged for the header image, are
            ' copied into the printer's default page settings.
            PrintPreviewControl1.Document.PrinterSettings.DefaultPageSettings.Margins = PrintPreviewControl1.Document.DefaultPageSettings.Margins
            PrintDialog1.PrinterSettings.FromPage = CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrinterSettings.FromPage
            PrintDialog1.PrinterSettings.ToPage = CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrinterSettings.ToPage
            PrintDialog1.PrinterSettings.MinimumPage = CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrinterSettings.MinimumPage
            PrintDialog1.PrinterSettings.MaximumPage = CType(PrintPreviewControl1.Document, GridEXPrintDocument).PrinterSettings.MaximumPage
            PrintDialog1.AllowSomePages = True
            PrintDialog1.AllowSelection = True
            PrintDialog1.AllowPrintToFile = False
            PrintDialog1.PrintToFile = False
            PrintDialog1.ShowHelp = False
            PrintDialog1.ShowNetwork = True
            Dim result As DialogResult = PrintDialog1.ShowDialog
            If result = Windows.Forms.DialogResult.OK Then
                ' The dialog's printer settings, including the chosen page range and printer,
                ' replace the document's before printing.
                PrintPreviewControl1.Document.PrinterSettings = PrintDialog1.PrinterSettings
                PrintPreviewControl1.Document.Print()
                Me.Close()
            End If
        Catch ex As Exception
            ' "The RPC server is unavailable" is 29 characters, so it passes the length test. Only
            ' that exact message gets the friendly notice; every other error is rethrown.
            If ex.Message.Length > 28 Then
                'printer not available
                If ex.Message = "The RPC server is unavailable" Then
                    MessageBox.Show("The printer is not avialable at this time.", "Print", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    Throw ex
                End If
            Else
                Throw ex
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs for each page as GridEXPrintDocument1 prints or previews. It sets the footer text (for
    ''' example "Page 2 of 5") and the centered header from the document name, then draws the header
    ''' image.
    ''' </summary>
    Friend Sub PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles GridEXPrintDocument1.PrintPage
        GridEXPrintDocument1.PageFooterRight = "Page " & GridEXPrintDocument1.Page & " of " & GridEXPrintDocument1.TotalPages
        GridEXPrintDocument1.PageHeaderCenter = sender.documentName
        If Not Me.HeaderImage Is Nothing Then
            Dim wm As New Imaging.ImageAttributes
            wm.SetWrapMode(WrapMode.Clamp)
            ' The image is placed at the left margin and DefaultMarginTop, inside the space the
            ' HeaderImage setter reserved by raising Margins.Top to the image height.
            Dim dxrect As New Rectangle(PrintPreviewControl1.Document.DefaultPageSettings.Margins.Left, DefaultMarginTop, HeaderImage.Width, HeaderImage.Height)
            Dim dxrect2 As New Rectangle(PrintPreviewControl1.Document.DefaultPageSettings.Margins.Left, DefaultMarginTop, HeaderImage.Width, HeaderImage.Height)
            Dim rect1 As RectangleF = dxrect2
            ' A gray fill is painted first, so any part of the rectangle the image leaves
            ' transparent shows gray.
            e.Graphics.FillRectangle(Brushes.Gray, dxrect)
            ' Clamp wrap mode stops GDI+ from sampling tiled pixels at the image edges when it
            ' draws into the rectangle.
            e.Graphics.DrawImage(Me.HeaderImage, dxrect, 0, 0, HeaderImage.Width, HeaderImage.Height, GraphicsUnit.Pixel, wm)
            wm.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' Edits the document's default page settings in a page setup dialog. On OK it derives the
    ''' header and footer distances from the chosen margins, then rebuilds the header image. The
    ''' distances use the user's top margin before the HeaderImage setter overwrites Margins.Top.
    ''' </summary>
    Private Sub PageSetup()
        Try
            Dim PageSetupDialog1 As New System.Windows.Forms.PageSetupDialog
            Dim oPageSettings As System.Drawing.Printing.PageSettings = PrintPreviewControl1.Document.DefaultPageSettings
            PageSetupDialog1.PageSettings = oPageSettings
            If PageSetupDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PrintPreviewControl1.Document.DefaultPageSettings = PageSetupDialog1.PageSettings
                ' Top margin 40 gives a HeaderDistance of 35, and 100 gives 90. The smaller offset
                ' applies below 50.
                If PrintPreviewControl1.Document.DefaultPageSettings.Margins.Top < 50 Then
                    'temporary [-5](hack) until DefaultPageSettings.Margins.Top > 0 then [-10]
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).HeaderDistance = PrintPreviewControl1.Document.DefaultPageSettings.Margins.Top - 5
                Else
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).HeaderDistance = PrintPreviewControl1.Document.DefaultPageSettings.Margins.Top - 10
                End If
                ' Bottom margin 60 gives a FooterDistance of 50. A bottom margin of 25 gives 15,
                ' which the check below raises to 20.
                CType(PrintPreviewControl1.Document, GridEXPrintDocument).FooterDistance = PrintPreviewControl1.Document.DefaultPageSettings.Margins.Bottom - 10

                'just in case user set it to 0
                If CType(PrintPreviewControl1.Document, GridEXPrintDocument).FooterDistance < 20 Then
                    CType(PrintPreviewControl1.Document, GridEXPrintDocument).FooterDistance = 20
                End If

                Me.HeaderImage = Me._HeaderImageOriginal
                PrintPreviewControl1.InvalidatePreview()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Restores print settings for one grid from a late-bound preference object whose GetValue
    ''' returns strings. Missing or empty values fall back to defaults. Margins, paper, orientation
    ''' and fit mode go to this form's GridEXPrintDocument1, while zoom and command checks go to
    ''' oPreview. Each section catches its own errors, so one bad value does not stop the rest.
    ''' </summary>
    Friend Sub LoadPageSettings(ByVal oPreferences As Object, ByVal mGridName As String, ByVal oPreview As frmPrintPreview)
        'Load PageSettings
        'Variables

        Dim intLeft As Int32
        Dim intRight As Int32
        Dim intTop As Int32
        Dim intBottom As Int32
        Dim oMargins As Printing.Margins

        Try
            'Zoom Mode - PageView
            Try
                ' An empty string means the preference was never saved. A non-empty value is
                ' converted to Int32 implicitly, and bad text is logged.
                If oPreferences.GetValue(mGridName & "_PrintZoomMode") <> String.Empty Then
                    oPreview.ZoomMode = oPreferences.GetValue(mGridName & "_PrintZoomMode")
                End If
            Catch ex As Exception
                LogError.Write(ex, "LoadPageSettings:ZoomMode")
            End Try

            'Margins and Header/Footer Distances
            intLeft = 50
            intRight = 50
            intTop = 50
            intBottom = 50
            ' If a value fails to convert, the margins read before it keep their saved values and
            ' the rest keep 50. The error is swallowed.
            Try
                '********These preferences are set automatically by the PrintPreviewControl******************'
                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginLeft") <> String.Empty, True, False) Then
                    intLeft = oPreferences.GetValue(mGridName & "_PrintMarginLeft")
                End If
                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginRight") <> String.Empty, True, False) Then
                    intRight = oPreferences.GetValue(mGridName & "_PrintMarginRight")
                End If
                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginTop") <> String.Empty, True, False) Then
                    intTop = oPreferences.GetValue(mGridName & "_PrintMarginTop")
                End If
                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginBottom") <> String.Empty, True, False) Then
                    intBottom = oPreferences.GetValue(mGridName & "_PrintMarginBottom")
                End If
            Catch ex As Exception
            End Try
            'set the margins
            oMargins = New Printing.Margins(intLeft, intRight, intTop, intBottom)
            ' Margins are in hundredths of an inch, so the default of 50 on each side is half an
            ' inch.
            CType(Me.GridEXPrintDocument1, System.Drawing.Printing.PrintDocument).DefaultPageSettings.Margins = oMargins
            'set the header and footer distances (page preferences)

            If intTop < 50 Then
                'temporary [-5](hack) until DefaultPageSettings.Margins.Top > 0 then [-10]
                Me.GridEXPrintDocument1.HeaderDistance = intTop - 5
            Else
                ' Same rule as PageSetup: top 50 gives a HeaderDistance of 40, and top 30 gives
                ' 25.
                Me.GridEXPrintDocument1.HeaderDistance = intTop - 10
            End If
            ' Bottom 50 gives a FooterDistance of 40. Any bottom margin below 30 ends at the floor
            ' of 20.
            Me.GridEXPrintDocument1.FooterDistance = intBottom - 10
            'just in case user set it to 0
            If Me.GridEXPrintDocument1.FooterDistance < 20 Then
                Me.GridEXPrintDocument1.FooterDistance = 20
            End If
        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:Margins")
        End Try

        'PaperSize    
        Try
            ' The defaults describe US Letter in hundredths of an inch (850 x 1100). They are used
            ' whenever the saved paper values are missing.
            Dim strPaperName As String = "Letter (8.5"" x 11"")"
            Dim SizeWidth As Int32 = 850
            Dim SizeHeight As Int32 = 1100
            Dim oRawKind As Int32 = 1

            '********These preferences are set automatically by the PrintPreviewControl******************
            Try
                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperName") <> String.Empty, True, False) Then
                    strPaperName = oPreferences.GetValue(mGridName & "_PrintPaperName")
                End If

                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperSizeWidth") <> String.Empty, True, False) Then
                    SizeWidth = oPreferences.GetValue(mGridName & "_PrintPaperSizeWidth")
                End If
                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperSizeHeight") <> String.Empty, True, False) Then
                    SizeHeight = oPreferences.GetValue(mGridName & "_PrintPaperSizeHeight")
                End If
            Catch ex As Exception
            End Try
            Dim oPaperSize As Printing.PaperSize = New Printing.PaperSize(strPaperName, SizeWidth, SizeHeight)
            ' RawKind is set to 1 by default, and a saved _PrintPaperRawKind replaces it.
            oPaperSize.RawKind = 1
            Try
                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperRawKind") <> String.Empty, True, False) Then
                    oPaperSize.RawKind = oPreferences.GetValue(mGridName & "_PrintPaperRawKind")
                End If
            Catch ex As Exception
            End Try
            'set the PaperSize
            CType(Me.GridEXPrintDocument1, System.Drawing.Printing.PrintDocument).DefaultPageSettings.PaperSize = oPaperSize
        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:PaperSize " & mGridName)
        End Try

        'Landscape
        Try
            ' Only the exact string "TRUE", as written by SavePageSettings, selects landscape. A
            ' missing or any other value gives portrait.
            CType(Me.GridEXPrintDocument1, System.Drawing.Printing.PrintDocument).DefaultPageSettings.Landscape = IIf(oPreferences.GetValue(mGridName & "_PrintLandscape") = "TRUE", True, False)
        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:LandScape " & mGridName)
        End Try

        'GridExSettings
        Try

            If oPreferences.GetValue(mGridName & "_PrintFitMode") <> String.Empty Then
                ' The saved fit mode is the integer SavePageSettings wrote, converted back to
                ' FitColumnsMode. With no saved value, columns fit to the page width.
                Me.GridEXPrintDocument1.FitColumns = oPreferences.GetValue(mGridName & "_PrintFitMode")
            Else
                Me.GridEXPrintDocument1.FitColumns = FitColumnsMode.FitSortedWidth
            End If


            ' The saved _PrintHierarchical and _PrintCollapsedRows values are not read. Each load
            ' sets hierarchical printing on and collapsed rows off, so the checks below always end
            ' up True and False.
            Me.GridEXPrintDocument1.PrintHierarchical = True
            Me.GridEXPrintDocument1.PrintCollapsedRows = False

            If GridEXPrintDocument1.PrintHierarchical Then
                oPreview.cmdPrintHierarchical.Checked = Janus.Windows.UI.InheritableBoolean.True
            Else
                oPreview.cmdPrintHierarchical.Checked = Janus.Windows.UI.InheritableBoolean.False
            End If

            If GridEXPrintDocument1.PrintCollapsedRows Then
                oPreview.cmdPrintCollapsedRows.Checked = Janus.Windows.UI.InheritableBoolean.True
            Else
                oPreview.cmdPrintCollapsedRows.Checked = Janus.Windows.UI.InheritableBoolean.False
            End If

            Me.GridEXPrintDocument1.CardColumnsPerPage = 1
        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:GridExSettings " & mGridName)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current print settings for one grid into a late-bound preference object, using
    ''' the same key names LoadPageSettings reads. All writes share one Try, so an error stops the
    ''' remaining keys and is logged with the grid name.
    ''' </summary>
    Friend Sub SavePageSettings(ByVal oPrefClass As Object, ByVal mGridName As String, ByVal oPreview As frmPrintPreview)
        ' Save Settings to UserPreferences.
        'Arguments
        '{1}oPrefClass = 'oApplicationClass
        '{2}mGrid.Name = 'mGridName
        '{3}mForm = 'oPreview ' PrintPreview!

        'Zoom Mode - PageView
        Try
            'Set Preference ZoomMode=oPrintPreview.ZoomMode
            oPrefClass.SetValue((mGridName & "_PrintZoomMode"), oPreview.ZoomMode)
            ' Fit mode is stored as its Int32 value, so LoadPageSettings can convert it straight
            ' back. A mode not listed writes nothing and keeps any older value.
            Select Case GridEXPrintDocument1.FitColumns
                Case FitColumnsMode.SizingState
                    oPrefClass.SetValue((mGridName & "_PrintFitMode"), CType(FitColumnsMode.SizingState, Int32))
                Case FitColumnsMode.FitSortedWidth
                    oPrefClass.SetValue((mGridName & "_PrintFitMode"), CType(FitColumnsMode.FitSortedWidth, Int32))
                Case FitColumnsMode.ZoomToFit
                    oPrefClass.SetValue((mGridName & "_PrintFitMode"), CType(FitColumnsMode.ZoomToFit, Int32))
            End Select

            'Set Preference Landscape=oPrintPreview.DefaultPageSettings.Landscape
            oPrefClass.SetValue((mGridName & "_PrintLandscape"), IIf(GridEXPrintDocument1.DefaultPageSettings.Landscape, "TRUE", "FALSE"))

            'GridExSettings
            oPrefClass.SetValue((mGridName & "_PrintHierarchical"), IIf(GridEXPrintDocument1.PrintHierarchical, "TRUE", "FALSE"))


            ' Booleans are written as "TRUE" or "FALSE", matching the exact comparison
            ' LoadPageSettings uses for landscape.
            oPrefClass.SetValue((mGridName & "_PrintCollapsedRows"), IIf(GridEXPrintDocument1.PrintCollapsedRows, "TRUE", "FALSE"))

            'Set the Margins
            oPrefClass.SetValue((mGridName & "_PrintMarginLeft"), GridEXPrintDocument1.DefaultPageSettings.Margins.Left.ToString)
            ' The top margin saved here already includes any header image height added by the
            ' HeaderImage setter.
            oPrefClass.SetValue((mGridName & "_PrintMarginRight"), GridEXPrintDocument1.DefaultPageSettings.Margins.Right.ToString)
            oPrefClass.SetValue((mGridName & "_PrintMarginTop"), GridEXPrintDocument1.DefaultPageSettings.Margins.Top.ToString)
            oPrefClass.SetValue((mGridName & "_PrintMarginBottom"), GridEXPrintDocument1.DefaultPageSettings.Margins.Bottom.ToString)

            'Set the PaperSize
            oPrefClass.SetValue((mGridName & "_PrintPaperName"), GridEXPrintDocument1.DefaultPageSettings.PaperSize.PaperName)
            ' Paper width and height are saved as given by PaperSize, not swapped for landscape,
            ' since orientation is stored separately.
            oPrefClass.SetValue((mGridName & "_PrintPaperSizeWidth"), GridEXPrintDocument1.DefaultPageSettings.PaperSize.Width.ToString)
            oPrefClass.SetValue((mGridName & "_PrintPaperSizeHeight"), GridEXPrintDocument1.DefaultPageSettings.PaperSize.Height.ToString)
            oPrefClass.SetValue((mGridName & "_PrintPaperRawKind"), GridEXPrintDocument1.DefaultPageSettings.PaperSize.RawKind.ToString)
        Catch ex As Exception
            LogError.Write(ex, "SavePageSettings: " & mGridName)
        End Try
    End Sub
#End Region
End Class
