' Hosts a print preview for a Janus GridEX print document. Its ribbon changes zoom, column
' fitting, grouping and row expansion, page setup and orientation, and sends the document to a
' printer. Callers assign printDocument first, because HeaderImage and Show both read
' PrintPreviewControl1.Document; Show then fills the option combos from the document's current
' settings and opens the form modally. Each option change writes into the document held by
' PrintPreviewControl1 and then invalidates the preview so its pages are regenerated.
' LoadPageSettings and SavePageSettings keep per-grid page settings in a late-bound preferences
' object.
Imports System.Windows.Forms
Imports Janus.Windows.Ribbon
Imports System.IO
Imports System.Reflection
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities

Partial Public Class frmPrintPreview

    ''' <summary>
    ''' Vertical offset of the header image on the page, and the amount added to the image height to
    ''' get the top margin. At 0, a header image 120 units tall is drawn at the top edge and the top
    ''' margin becomes 120.
    ''' </summary>
    Private DefaultMarginTop As Integer = 0

#Region " Constructor "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Properties "
    Private _ZoomMode As Integer
    ''' <summary>
    ''' Selects one of three preview layouts: 0 is actual size, 1 is one whole page, 2 is two pages
    ''' side by side. Any other value is stored but changes nothing on screen. SavePageSettings
    ''' persists it and LoadPageSettings restores it.
    ''' </summary>
    Friend Property ZoomMode() As Integer
        Get
            Return _ZoomMode
        End Get
        Set(ByVal Value As Integer)
            _ZoomMode = Value
            Select Case Value
                Case 0 'Actual Size
                    ' Each case clears the check marks of the other two zoom commands so only the
                    ' chosen layout looks selected.
                    printPreviewCommands.Commands("cmdOnePage").Checked = Janus.Windows.UI.InheritableBoolean.False
                    printPreviewCommands.Commands("cmdTwoPages").Checked = Janus.Windows.UI.InheritableBoolean.False
                    PrintPreviewControl1.AutoZoom = False
                    ' A Zoom of 1 shows the page at 100 percent; AutoZoom must be off first or the
                    ' control would keep rescaling to fit.
                    PrintPreviewControl1.Zoom = 1
                Case 1 'One Page
                    printPreviewCommands.Commands("cmdZoom100").Checked = Janus.Windows.UI.InheritableBoolean.False
                    printPreviewCommands.Commands("cmdTwoPages").Checked = Janus.Windows.UI.InheritableBoolean.False
                    ' With AutoZoom on, Rows and Columns decide how many pages share the view;
                    ' here one row and one column give a single page.
                    PrintPreviewControl1.AutoZoom = True
                    PrintPreviewControl1.Rows = 1
                    PrintPreviewControl1.Columns = 1
                Case 2
                    printPreviewCommands.Commands("cmdZoom100").Checked = Janus.Windows.UI.InheritableBoolean.False
                    printPreviewCommands.Commands("cmdOnePage").Checked = Janus.Windows.UI.InheritableBoolean.False
                    PrintPreviewControl1.AutoZoom = True
                    PrintPreviewControl1.Rows = 1
                    PrintPreviewControl1.Columns = 2
            End Select
        End Set
    End Property
    Private _HeaderImage As Image
    Private _HeaderImageOriginal As Image
    ''' <summary>
    ''' Stores the image scaled to fit between the left and right margins and enlarges the top
    ''' margin to the scaled image's height so grid rows start below it. Assigning Nothing leaves
    ''' the current image and margins untouched.
    ''' </summary>
    Public Property HeaderImage() As Image
        Get
            Return _HeaderImage
        End Get
        Set(ByVal Value As Image)
            If Value Is Nothing = False Then
                If _HeaderImageOriginal Is _HeaderImageOriginal Then
                    ' The unscaled image is kept so later rescaling, after orientation or page
                    ' setup changes, always starts from the full-size source.
                    _HeaderImageOriginal = Value
                End If

                Dim PageWidth As Integer = 0
                ' In landscape the paper's height runs across the page, so it becomes the width.
                ' For Letter at 850 by 1100 with 50 on each side, portrait gives 750 and landscape
                ' gives 1000.
                If PrintPreviewControl1.Document.DefaultPageSettings.Landscape = True Then
                    PageWidth = PrintPreviewControl1.Document.DefaultPageSettings.PaperSize.Height
                Else
                    PageWidth = PrintPreviewControl1.Document.DefaultPageSettings.PaperSize.Width
                End If
                PageWidth = PageWidth - PrintPreviewControl1.Document.DefaultPageSettings.Margins.Left
                PageWidth = PageWidth - PrintPreviewControl1.Document.DefaultPageSettings.Margins.Right

                ' Images.CreateThumbNail produces the image actually printed, with the printable
                ' width as its target size.
                _HeaderImage = Images.CreateThumbNail(_HeaderImageOriginal, PageWidth)

                ' The top margin is overwritten here, so any top margin set by page setup or
                ' loaded preferences is replaced whenever a header image is applied.
                PrintPreviewControl1.Document.DefaultPageSettings.Margins.Top = _HeaderImage.Height + DefaultMarginTop
            End If
        End Set
    End Property
    ''' <summary>
    ''' Exposes the preview control's document as a GridEX print document. Setting it also calls
    ''' PrepareDocument so the preview has laid-out pages before it is shown.
    ''' </summary>
    Public Property printDocument() As Janus.Windows.GridEX.GridEXPrintDocument
        Get
            Return PrintPreviewControl1.Document
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEXPrintDocument)
            PrintPreviewControl1.Document = Value
            printDocument.PrepareDocument()
        End Set
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' Owner passed to Show, kept so the modal dialog is parented to the calling form.
    ''' </summary>
    Dim mOwnerForm As Form

    ''' <summary>
    ''' Shadows Form.Show. It configures the three option combos and the document name from the
    ''' document's current state, then blocks in ShowDialog until the preview closes. Failures in
    ''' setup and in the dialog are rewrapped with distinct messages so the failing stage can be
    ''' told apart.
    ''' </summary>
    Public Shadows Sub Show(ByVal ownerForm As Form)
        Try
            'set form text with custom text from document name
            Me.Text = "Print Preview "

            'save mOwnerForm for later use by Close() and Refresh
            mOwnerForm = ownerForm

            'set ComboBox style for Fit to Page command
            Dim comboSizeColumns As Janus.Windows.EditControls.UIComboBox
            ' The combo lives inside a ribbon command and is reached through GetUIComboBox.
            ' DropDownList stops the user from typing values the handler would not recognise.
            comboSizeColumns = printPreviewCommands.Commands("cmdFittoPage").GetUIComboBox()
            comboSizeColumns.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
            comboSizeColumns.Items.Add("Columns fit to page")
            comboSizeColumns.Items.Add("Columns actual size")
            comboSizeColumns.Items.Add("Columns zoom to fit")
            ' The displayed text is chosen from the document's FitColumns so the combo opens
            ' matching the current mode.
            Select Case printDocument.FitColumns
                Case Janus.Windows.GridEX.FitColumnsMode.NoSizing
                    comboSizeColumns.SelectedValue = "Columns actual size"
                Case Janus.Windows.GridEX.FitColumnsMode.SizingColumns
                    comboSizeColumns.SelectedValue = "Columns fit to page"
                Case Janus.Windows.GridEX.FitColumnsMode.Zooming
                    comboSizeColumns.SelectedValue = "Columns zoom to fit"
            End Select
            ' The handler is attached only after the initial selection is set, so filling the
            ' combo does not run the handler and re-prepare the document.
            AddHandler comboSizeColumns.SelectedItemChanged, AddressOf comboFitToPage_SelectedItemChanged

            'set ComboBox style for Hierarchical command
            Dim comboPrintHierarchical As Janus.Windows.EditControls.UIComboBox
            comboPrintHierarchical = printPreviewCommands.Commands("cmdPrintHierarchical").GetUIComboBox()
            comboPrintHierarchical.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
            comboPrintHierarchical.Items.Add("Groups Expanded")
            comboPrintHierarchical.Items.Add("Groups Collapsed")
            ' PrintHierarchical True is shown as "Groups Expanded" and False as "Groups
            ' Collapsed"; the handler below maps the same texts back.
            If printDocument.PrintHierarchical = True Then
                comboPrintHierarchical.SelectedValue = "Groups Expanded"
            Else
                comboPrintHierarchical.SelectedValue = "Groups Collapsed"
            End If
            AddHandler comboPrintHierarchical.SelectedItemChanged, AddressOf comboPrintHierarchical_SelectedItemChanged

            'set ComboBox style for Collapsed Rows command
            Dim comboPrintCollapsedRows As Janus.Windows.EditControls.UIComboBox
            comboPrintCollapsedRows = printPreviewCommands.Commands("cmdPrintCollapsedRows").GetUIComboBox()
            comboPrintCollapsedRows.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
            comboPrintCollapsedRows.Items.Add("Rows Expanded")
            comboPrintCollapsedRows.Items.Add("Rows Collapsed")
            ' A grid with no child tables has no child rows to expand, so the combo is disabled
            ' and fixed at "Rows Collapsed".
            If printDocument.GridEX.RootTable.ChildTables.Count = 0 Then
                'does grid have child tables
                comboPrintCollapsedRows.Enabled = False
                comboPrintCollapsedRows.SelectedValue = "Rows Collapsed"
            Else
                ' PrintCollapsedRows True is shown as "Rows Expanded", matching the mapping in
                ' comboPrintCollapsedRows_SelectedItemChanged.
                If printDocument.PrintCollapsedRows = True Then
                    comboPrintCollapsedRows.SelectedValue = "Rows Expanded"
                Else
                    comboPrintCollapsedRows.SelectedValue = "Rows Collapsed"
                End If
            End If

            AddHandler comboPrintCollapsedRows.SelectedItemChanged, AddressOf comboPrintCollapsedRows_SelectedItemChanged

            'set initial value of document name control
            Try
                ' The document is cast to the base PrintDocument to read DocumentName. Any failure
                ' is ignored and the name field keeps its designer value.
                cmdDocumentName.ControlValue = CType(printDocument, System.Drawing.Printing.PrintDocument).DocumentName()
            Catch ex As Exception
                'do nothing if blank
            End Try
            ' The magnifier cursor matches the Zoom toggle, which shows it while the preview is at
            ' actual size.
            PrintPreviewControl1.Cursor = Images.GetEmbeddedCursor(Images.CursorNames.Magnifier)

        Catch ex As Exception
            Throw New Exception("PrintPreview:Show", ex)
        End Try

        Try
            ShowDialog(mOwnerForm)
        Catch ex As Exception
            Throw New Exception("PrintPreview:Show:mOwnerForm", ex)
        End Try

    End Sub

    Private Sub comboFitToPage_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The sender's text is read through late binding and compared with the exact item
            ' strings added in Show; text matching none of them leaves FitColumns unchanged.
            Dim vStr As String = sender.text.ToString
            If vStr = "Columns fit to page" Then
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).FitColumns = Janus.Windows.GridEX.FitColumnsMode.SizingColumns
            ElseIf vStr = "Columns actual size" Then
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).FitColumns = Janus.Windows.GridEX.FitColumnsMode.NoSizing
            ElseIf vStr = "Columns zoom to fit" Then
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).FitColumns = Janus.Windows.GridEX.FitColumnsMode.Zooming
            End If
            ' Column fitting changes page layout, so the document is prepared again before the
            ' preview is invalidated.
            CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrepareDocument()
            PrintPreviewControl1.InvalidatePreview()
        Catch ex As Exception
            Throw New Exception("comboFitToPage_SelectedItemChanged", ex)
        End Try
    End Sub

    Private Sub comboPrintCollapsedRows_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim vStr As String = sender.text.ToString
            If vStr = "Rows Collapsed" Then
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrintCollapsedRows = False
                ' Besides the print flag, this collapses or expands the records of the GridEX the
                ' document prints from, so the grid's own row state changes as well.
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).GridEX.CollapseRecords()
            Else
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrintCollapsedRows = True
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).GridEX.ExpandRecords()
            End If

            PrintPreviewControl1.InvalidatePreview()
        Catch ex As Exception
            Throw New Exception("comboPrintCollapsedRows_SelectedItemChanged", ex)
        End Try
    End Sub

    Private Sub comboPrintHierarchical_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim vStr As String = sender.text.ToString
            If vStr = "Groups Collapsed" Then
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrintHierarchical = False
                ' Grouping is switched in three places on the document's GridEX: the print flag,
                ' the GroupMode, and the current expanded state of existing groups.
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).GridEX.GroupMode = Janus.Windows.GridEX.GroupMode.Collapsed
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).GridEX.CollapseGroups()

            Else
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrintHierarchical = True
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).GridEX.GroupMode = Janus.Windows.GridEX.GroupMode.Expanded
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).GridEX.ExpandGroups()

            End If

            PrintPreviewControl1.InvalidatePreview()
        Catch ex As Exception
            Throw New Exception("comboPrintHierarchical_SelectedItemChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches ribbon commands by key. Ribbon button keys come from the designer fields, and the
    ''' zoom and option commands are matched by literal key strings. Keys whose case is empty match
    ''' but run nothing.
    ''' </summary>
    Private Sub Ribbon1_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.Ribbon.CommandEventArgs) Handles Ribbon1.CommandClick
        Dim KeyStr As String = e.Command.Key
        Select Case KeyStr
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
                ' The guard keeps StartPage from going below page 0.
                If PrintPreviewControl1.StartPage <> 0 Then
                    PrintPreviewControl1.StartPage = PrintPreviewControl1.StartPage - 1
                End If
            Case rbnNextPage.Key
                PrintPreviewControl1.StartPage = PrintPreviewControl1.StartPage + 1
            Case rbnLastPage.Key
                ' NumberOfPages returns the count of rendered pages.
                PrintPreviewControl1.StartPage = NumberOfPages()
            Case rbnZoom.Key
                Zoom()
            Case "cmdZoom100"
                ' The ZoomMode setter does the layout and check-mark work; these cases only pick
                ' the mode.
                ZoomMode = 0
            Case "cmdOnePage"
                ZoomMode = 1
            Case "cmdTwoPages"
                ZoomMode = 2
            Case rbnExportto.Key
            Case rbnEmail.Key
            Case rbnClose.Key
                Close()
            Case "cmdPrintHierarchical"
                PrintHierarchical()
            Case "cmdPrintCollapsedRows"
                PrintCollapsedRows()
            Case "cmdRefresh"
                RefreshPreview()

        End Select
    End Sub

    ''' <summary>
    ''' Forces the preview control to compute its page info and then reads its page array through
    ''' reflection, because the control has no public page count. This relies on the non-public
    ''' CalculatePageInfo method and pageInfo field; GetMethod and GetField return Nothing if a
    ''' member is not found.
    ''' </summary>
    Private Function NumberOfPages() As Integer
        Dim mi As MethodInfo
        Dim previewType As Type = GetType(PrintPreviewControl)
        'Invoke internal CalculatePageInfo method to allow page info calculation
        mi = previewType.GetMethod("CalculatePageInfo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        mi.Invoke(PrintPreviewControl1, Nothing)
        'Access internal pageInfo field, which contains the page size, image and so on
        Dim fi As FieldInfo = previewType.GetField("pageInfo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Dim pageInfo As System.Drawing.Printing.PreviewPageInfo() = CType(fi.GetValue(PrintPreviewControl1), Global.System.Drawing.Printing.PreviewPageInfo())
        Return pageInfo.Length
    End Function

    Private Sub Orientation()
        ' Flipping Landscape swaps which paper dimension is the printable width, so the header
        ' image is rescaled from the original and the top margin recomputed before redrawing.
        PrintPreviewControl1.Document.DefaultPageSettings.Landscape = Not PrintPreviewControl1.Document.DefaultPageSettings.Landscape
        HeaderImage = _HeaderImageOriginal
        PrintPreviewControl1.InvalidatePreview()
    End Sub

    Private Sub RefreshPreview()
        ' The edited document name is copied into the document, where PrintPage uses it as the
        ' centred page header.
        CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).DocumentName = Me.cmdDocumentName.ControlValue
        PrintPreviewControl1.InvalidatePreview()
    End Sub

    ''' <summary>
    ''' Toggles between 100 percent with the magnifier cursor and a fitted single page with the
    ''' zoom-out cursor. It does not update ZoomMode or its check marks.
    ''' </summary>
    Private Sub Zoom()
        If PrintPreviewControl1.AutoZoom = True Then
            PrintPreviewControl1.Cursor = Images.GetEmbeddedCursor(Images.CursorNames.Magnifier)
            PrintPreviewControl1.AutoZoom = False
            PrintPreviewControl1.Zoom = 1
        Else
            PrintPreviewControl1.Cursor = Images.GetEmbeddedCursor(Images.CursorNames.ZoomOut)
            PrintPreviewControl1.AutoZoom = True
            PrintPreviewControl1.Rows = 1
            PrintPreviewControl1.Columns = 1
        End If
    End Sub

    ''' <summary>
    ''' Toggles only the print flag; unlike the combo handler it leaves the grid's own records as
    ''' they are.
    ''' </summary>
    Private Sub PrintCollapsedRows()
        If CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrintCollapsedRows = True Then
            CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrintCollapsedRows = False
        Else
            CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrintCollapsedRows = True
        End If
        PrintPreviewControl1.InvalidatePreview()
    End Sub

    ''' <summary>
    ''' Toggles only the print flag, without changing GroupMode or group state. Errors are logged
    ''' instead of rethrown, unlike the other handlers.
    ''' </summary>
    Private Sub PrintHierarchical()
        Try
            If CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrintHierarchical = True Then
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrintHierarchical = False
            Else
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrintHierarchical = True
            End If
            PrintPreviewControl1.InvalidatePreview()
        Catch ex As Exception
            LogError.Write(ex, "PrintHierarchical")
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the document, shows the standard print dialog with the document's page range, and
    ''' on OK prints with the chosen printer settings and closes the preview. Cancel leaves the
    ''' preview open.
    ''' </summary>
    Private Sub Print()
        Try
            CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrepareDocument()
            PrintDialog1.Document = PrintPreviewControl1.Document
            ' The preview margins, which may include the header image height, are copied into the
            ' printer's default page settings so the printout matches the preview.
            PrintPreviewControl1.Document.PrinterSettings.DefaultPageSettings.Margins = PrintPreviewControl1.Document.DefaultPageSettings.Margins
            PrintDialog1.PrinterSettings.FromPage = CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrinterSettings.FromPage
            PrintDialog1.PrinterSettings.ToPage = CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrinterSettings.ToPage
            PrintDialog1.PrinterSettings.MinimumPage = CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrinterSettings.MinimumPage
            PrintDialog1.PrinterSettings.MaximumPage = CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).PrinterSettings.MaximumPage
            PrintDialog1.AllowSomePages = True '   Specifies whether the Pages option button is displayed by the Print Dialog Box. 
            PrintDialog1.AllowSelection = True '   Specifies whether the From...To Page option button is enabled by the Print Dialog Box. 
            PrintDialog1.AllowPrintToFile = False 'Dialog Box Specifies whether the Print to File check box is enabled by the Print Dialog Box. 
            PrintDialog1.PrintToFile = False 'Dialog Box	Specifies whether the Print to File check box is checked by the Print Dialog Box. 
            PrintDialog1.ShowHelp = False 'Dialog Box	Specifies whether the Print Dialog Box contain a Help button. 
            PrintDialog1.ShowNetwork = True '    Specifies whether the Print Dialog Box contain a Network button. 
            Dim result As System.Windows.Forms.DialogResult
            result = PrintDialog1.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                ' The dialog's printer settings replace the document's so the chosen printer,
                ' copies and page range are used by Print.
                PrintPreviewControl1.Document.PrinterSettings = PrintDialog1.PrinterSettings
                PrintPreviewControl1.Document.Print()
                Me.Close()
            End If

        Catch ex As Exception
            ' The message "The RPC server is unavailable" has 29 characters, so it passes the
            ' length test and is turned into a warning; every other exception is rethrown.
            If ex.Message.Length > 28 Then
                If ex.Message = "The RPC server is unavailable" Then
                    MessageBox.Show("The printer is not avialable at this time.", "Print", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    Throw ex
                End If
            Else
                Throw ex
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs for each page printed or previewed from GridEXPrintDocument1. It sets the footer to
    ''' "Page n of m" and the centre header to the document name, then draws the header image in the
    ''' top-left corner of the printable width.
    ''' </summary>
    Friend Sub PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles GridEXPrintDocument1.PrintPage
        GridEXPrintDocument1.PageFooterRight = "Page " & GridEXPrintDocument1.Page & " of " & GridEXPrintDocument1.TotalPages
        ' The header uses DocumentName read late-bound from the sender, which RefreshPreview
        ' updates from the ribbon field.
        GridEXPrintDocument1.PageHeaderCenter = sender.documentName
        If Me.HeaderImage Is Nothing = False Then
            If True = True Then
                Dim pageImageAttributes As New System.Drawing.Imaging.ImageAttributes()
                ' Clamp stops GDI+ from wrapping pixels from the opposite edge when the image is
                ' drawn.
                pageImageAttributes.SetWrapMode(System.Drawing.Drawing2D.WrapMode.Clamp)
                ' The image is drawn at its stored size from the left margin down from
                ' DefaultMarginTop, inside the top margin the HeaderImage setter enlarged to its
                ' height.
                Dim destRect As New Rectangle(PrintPreviewControl1.Document.DefaultPageSettings.Margins.Left, DefaultMarginTop, Me.HeaderImage.Width, Me.HeaderImage.Height)
                Dim SrcRect As RectangleF = New Rectangle(PrintPreviewControl1.Document.DefaultPageSettings.Margins.Left, DefaultMarginTop, Me.HeaderImage.Width, Me.HeaderImage.Height)
                ' A gray rectangle is filled under the image, so transparent areas of the image
                ' print as gray.
                e.Graphics.FillRectangle(Brushes.Gray, destRect)
                e.Graphics.DrawImage(Me.HeaderImage, destRect, 0, 0, Me.HeaderImage.Width, Me.HeaderImage.Height, GraphicsUnit.Pixel, pageImageAttributes)
                pageImageAttributes.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lets the user edit the document's default page settings and, on OK, derives the GridEX
    ''' header and footer distances from the new margins and reapplies the header image. Cancel
    ''' changes nothing.
    ''' </summary>
    Private Sub PageSetup()
        Try
            Dim oPageSetup As New System.Windows.Forms.PageSetupDialog()
            Dim myPageSettings As Printing.PageSettings = PrintPreviewControl1.Document.DefaultPageSettings
            oPageSetup.PageSettings = myPageSettings
            If oPageSetup.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PrintPreviewControl1.Document.DefaultPageSettings = oPageSetup.PageSettings

                If PrintPreviewControl1.Document.DefaultPageSettings.Margins.Top < 50 Then
                    ' The header distance is kept below the top margin: 5 less when the top margin
                    ' is under 50, 10 less otherwise. A top margin of 40 gives 35 and 100 gives
                    ' 90.
                    CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).HeaderDistance = PrintPreviewControl1.Document.DefaultPageSettings.Margins.Top - 5
                Else
                    CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).HeaderDistance = PrintPreviewControl1.Document.DefaultPageSettings.Margins.Top - 10
                End If
                ' The footer distance is the bottom margin less 10, raised to at least 20. A
                ' bottom margin of 25 gives 15, which becomes 20.
                CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).FooterDistance = PrintPreviewControl1.Document.DefaultPageSettings.Margins.Bottom - 10
                If CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).FooterDistance < 20 Then
                    CType(PrintPreviewControl1.Document, Janus.Windows.GridEX.GridEXPrintDocument).FooterDistance = 20
                End If
                ' Reapplying the header image recomputes its width for the new paper and margins.
                ' It runs after the header distance is taken from the dialog's top margin, then
                ' replaces that top margin with the image height. With no header image set, the
                ' setter does nothing.
                HeaderImage = _HeaderImageOriginal
                PrintPreviewControl1.InvalidatePreview()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

    ' SavePageSettings stores the current page settings of the print document in the preferences object;
    ' LoadPageSettings reads them back and applies them, using defaults where a value is missing.
    ' mGridName prefixes every key so each grid keeps its own settings.

    Friend Sub LoadPageSettings(ByVal oPreferences As Object, ByVal mGridName As String, ByVal oPreview As frmPrintPreview)
        ' Each section below has its own Try, so a failure reading one group of preferences is
        ' logged and the remaining groups are still applied. Document settings go to this form's
        ' GridEXPrintDocument1, while zoom mode and command check marks go to oPreview. A key
        ' whose value is the empty string counts as missing.
        Dim mMargin As System.Drawing.Printing.Margins
        Dim mName As String
        Dim mWidth As Integer
        Dim mHeight As Integer
        Dim mRawKind As Integer
        Dim mPaper As System.Drawing.Printing.PaperSize

        Try
            'GET ZOOM SETTING AND SET IT
            Try
                If oPreferences.GetValue(mGridName & "_PrintZoomMode") <> String.Empty Then
                    ' The stored value is assigned to the Integer property through late binding,
                    ' so text that cannot convert raises an error that is caught and logged.
                    oPreview.ZoomMode = oPreferences.GetValue(mGridName & "_PrintZoomMode")
                End If
            Catch ex As Exception
                LogError.Write(ex, "LoadPageSettings:ZoomMode")
            End Try

            ' Margins default to 50 each, half an inch in the hundredths of an inch that printing
            ' margins use.
            Dim PrintLeftMargin As Integer = 50
            Dim PrintRightMargin As Integer = 50
            Dim PrintTopMargin As Integer = 50
            Dim PrintBottomMargin As Integer = 50
            Try
                ' If reading one margin key fails, the empty Catch leaves it and any later margins
                ' at their defaults.
                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginLeft") <> String.Empty, True, False) Then PrintLeftMargin = oPreferences.GetValue(mGridName & "_PrintMarginLeft")
                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginRight") <> String.Empty, True, False) Then PrintRightMargin = oPreferences.GetValue(mGridName & "_PrintMarginRight")
                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginTop") <> String.Empty, True, False) Then PrintTopMargin = oPreferences.GetValue(mGridName & "_PrintMarginTop")
                If IIf(oPreferences.GetValue(mGridName & "_PrintMarginBottom") <> String.Empty, True, False) Then PrintBottomMargin = oPreferences.GetValue(mGridName & "_PrintMarginBottom")
            Catch ex As Exception

            End Try
            mMargin = New Printing.Margins(PrintLeftMargin, PrintRightMargin, PrintTopMargin, PrintBottomMargin)
            GridEXPrintDocument1.DefaultPageSettings.Margins = mMargin
            ' Header and footer distances follow the same rules as PageSetup, so loaded margins
            ' behave like ones chosen in the dialog.
            If PrintTopMargin < 50 Then
                GridEXPrintDocument1.HeaderDistance = PrintTopMargin - 5
            Else
                GridEXPrintDocument1.HeaderDistance = PrintTopMargin - 10
            End If
            GridEXPrintDocument1.FooterDistance = PrintBottomMargin - 10
            If GridEXPrintDocument1.FooterDistance < 20 Then
                GridEXPrintDocument1.FooterDistance = 20
            End If
        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:Margins")
        End Try

        'GET PAPER SETTINGS
        Try
            ' Defaults describe US Letter, 850 by 1100 hundredths of an inch, used when no paper
            ' has been stored for this grid.
            mName = "Letter (8.5"" x 11"")"
            mWidth = 850
            mHeight = 1100
            mRawKind = 1

            Try
                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperName") <> String.Empty, True, False) Then mName = oPreferences.GetValue(mGridName & "_PrintPaperName")
                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperSizeWidth") <> String.Empty, True, False) Then mWidth = oPreferences.GetValue(mGridName & "_PrintPaperSizeWidth")
                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperSizeHeight") <> String.Empty, True, False) Then mHeight = oPreferences.GetValue(mGridName & "_PrintPaperSizeHeight")
            Catch ex As Exception

            End Try
            mPaper = New System.Drawing.Printing.PaperSize(mName, mWidth, mHeight)
            ' RawKind is set to 1 first, then replaced by the stored value when there is one.
            mPaper.RawKind = 1

            Try
                If IIf(oPreferences.GetValue(mGridName & "_PrintPaperRawKind") <> String.Empty, True, False) Then mPaper.RawKind = oPreferences.GetValue(mGridName & "_PrintPaperRawKind")
            Catch ex As Exception

            End Try

            GridEXPrintDocument1.DefaultPageSettings.PaperSize = mPaper

        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:PaperSize " & mGridName)
        End Try
        'LANDSCAPE
        Try
            ' Only the exact string "TRUE", as written by SavePageSettings, selects landscape; a
            ' missing or other value gives portrait.
            GridEXPrintDocument1.DefaultPageSettings.Landscape = IIf(oPreferences.GetValue(mGridName & "_PrintLandscape") = "TRUE", True, False)
        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:LandScape " & mGridName)
        End Try

        'OPTIONS
        Try
            If oPreferences.GetValue(mGridName & "_PrintFitMode") <> String.Empty Then
                ' The stored fit mode is assigned to the enum through late binding; without a
                ' stored mode, columns are sized to fit the page.
                GridEXPrintDocument1.FitColumns = oPreferences.GetValue(mGridName & "_PrintFitMode")
            Else
                GridEXPrintDocument1.FitColumns = Janus.Windows.GridEX.FitColumnsMode.SizingColumns
            End If
            ' Hierarchical printing is turned on and collapsed rows off on every load, whatever
            ' values were saved under the _PrintHierarchical and _PrintCollapsedRows keys.
            GridEXPrintDocument1.PrintHierarchical = True
            GridEXPrintDocument1.PrintCollapsedRows = False
            ' The ribbon check marks are set from the document flags just assigned, so they always
            ' start checked for hierarchy and unchecked for collapsed rows.
            If GridEXPrintDocument1.PrintHierarchical = True Then
                oPreview.cmdPrintHierarchical.Checked = Janus.Windows.UI.InheritableBoolean.True
            Else
                oPreview.cmdPrintHierarchical.Checked = Janus.Windows.UI.InheritableBoolean.False
            End If

            If GridEXPrintDocument1.PrintCollapsedRows = True Then
                oPreview.cmdPrintCollapsedRows.Checked = Janus.Windows.UI.InheritableBoolean.True
            Else
                oPreview.cmdPrintCollapsedRows.Checked = Janus.Windows.UI.InheritableBoolean.False
            End If
            GridEXPrintDocument1.CardColumnsPerPage = 1

        Catch ex As Exception
            LogError.Write(ex, "LoadPageSettings:GridExSettings " & mGridName)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the zoom mode, fit mode, orientation, option flags, margins and paper size under keys
    ''' formed from mGridName, in the formats LoadPageSettings reads back. Any error is logged and
    ''' the remaining keys are not written.
    ''' </summary>
    Friend Sub SavePageSettings(ByVal oPrefClass As Object, ByVal mGridName As String, ByVal oPreview As frmPrintPreview)
        Try

            oPrefClass.SetValue(mGridName & "_PrintZoomMode", oPreview.ZoomMode)

            ' Only the three known fit modes are written; any other FitColumns value leaves the
            ' stored fit mode as it was.
            Select Case GridEXPrintDocument1.FitColumns
                Case Janus.Windows.GridEX.FitColumnsMode.NoSizing
                    oPrefClass.SetValue(mGridName & "_PrintFitMode", Janus.Windows.GridEX.FitColumnsMode.NoSizing)
                Case Janus.Windows.GridEX.FitColumnsMode.SizingColumns
                    oPrefClass.SetValue(mGridName & "_PrintFitMode", Janus.Windows.GridEX.FitColumnsMode.SizingColumns)
                Case Janus.Windows.GridEX.FitColumnsMode.Zooming
                    oPrefClass.SetValue(mGridName & "_PrintFitMode", Janus.Windows.GridEX.FitColumnsMode.Zooming)
            End Select

            ' Booleans are stored as "TRUE" or "FALSE" because LoadPageSettings compares the
            ' landscape value with "TRUE".
            oPrefClass.SetValue(mGridName & "_PrintLandscape", IIf(GridEXPrintDocument1.DefaultPageSettings.Landscape = True, "TRUE", "FALSE"))
            oPrefClass.SetValue(mGridName & "_PrintHierarchical", IIf(GridEXPrintDocument1.PrintHierarchical = True, "TRUE", "FALSE"))
            oPrefClass.SetValue(mGridName & "_PrintCollapsedRows", IIf(GridEXPrintDocument1.PrintCollapsedRows = True, "TRUE", "FALSE"))
            ' Margins and paper dimensions are stored as strings in the same hundredths of an inch
            ' that LoadPageSettings converts back into Margins and PaperSize.
            oPrefClass.SetValue(mGridName & "_PrintMarginLeft", GridEXPrintDocument1.DefaultPageSettings.Margins.Left.ToString)
            oPrefClass.SetValue(mGridName & "_PrintMarginRight", GridEXPrintDocument1.DefaultPageSettings.Margins.Right.ToString)
            oPrefClass.SetValue(mGridName & "_PrintMarginTop", GridEXPrintDocument1.DefaultPageSettings.Margins.Top.ToString)
            oPrefClass.SetValue(mGridName & "_PrintMarginBottom", GridEXPrintDocument1.DefaultPageSettings.Margins.Bottom.ToString)
            oPrefClass.SetValue(mGridName & "_PrintPaperName", GridEXPrintDocument1.DefaultPageSettings.PaperSize.PaperName)
            oPrefClass.SetValue(mGridName & "_PrintPaperSizeWidth", GridEXPrintDocument1.DefaultPageSettings.PaperSize.Width.ToString)
            oPrefClass.SetValue(mGridName & "_PrintPaperSizeHeight", GridEXPrintDocument1.DefaultPageSettings.PaperSize.Height.ToString)
            oPrefClass.SetValue(mGridName & "_PrintPaperRawKind", GridEXPrintDocument1.DefaultPageSettings.PaperSize.RawKind.ToString)

        Catch ex As Exception
            LogError.Write(ex, "SavePageSettings: " & mGridName)
        End Try
    End Sub

End Class
