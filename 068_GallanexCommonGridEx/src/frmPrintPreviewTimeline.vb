' Shows a timeline print document in a modal print preview whose ribbon drives zoom, page setup,
' orientation, printing and timeline page moves. Either Show overload fills the fit-to-page combo,
' loads the document into PrintPreviewControl1 and then blocks in ShowDialog until the form
' closes. Only the three-argument overload stores the timeline and its print document in fields,
' and the page-move and refresh commands read those fields. The ZoomMode setter, Zoom and the
' preview click handler all write the same AutoZoom, Zoom, Rows and Columns properties, so
' whichever runs last decides the view. Ribbon commands that change the document call
' InvalidatePreview so its pages are rendered again.
Imports System.Windows.Forms
Imports System.Reflection
Imports System.Drawing
Imports System.Drawing.Printing
Imports Janus.Windows.UI.CommandBars
Imports Gallanex.Common.Classes.GridEx
Imports Gallanex.Common.Utilities


Imports Janus.Windows.TimeLine
Public Class frmPrintPreviewTimeline
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Set only by the three-argument Show; the refresh command reads its DocumentName and stays
    ''' inside a Try because after the two-argument overload it is still Nothing.
    ''' </summary>
    Private TimelinePrintDocument As Janus.Windows.TimeLine.TimeLinePrintDocument
    ''' <summary>
    ''' Set only by the three-argument Show; the previous and next page commands check for Nothing,
    ''' so after the two-argument overload they do nothing.
    ''' </summary>
    Private Timeline As Janus.Windows.TimeLine.TimeLine
    ''' <summary>
    ''' Owner passed to ShowDialog, so the preview stays modal over that form.
    ''' </summary>
    Private mOwnerForm As System.Windows.Forms.Form

    'ZoomMode can be changed to Zoom in 2 pages, One page or actual size
    Friend Property ZoomMode() As Integer
        Get
            Return _ZoomMode
        End Get
        Set(ByVal Value As Integer)
            _ZoomMode = Value

            ' Each mode unchecks the other two zoom commands. Mode 0 is manual zoom at 1.0 (actual
            ' size), mode 1 fits a 1×1 page grid and mode 2 fits a 1×2 grid, so two pages sit side
            ' by side. Any other value is stored but leaves the control and buttons unchanged.
            Select Case Value
                'Here the settings for Actual Size. Zoom=1
                Case 0
                    'marcamos los botones correspondientes 
                    printPreviewCommands.Commands("cmdOnePage").Checked = Janus.Windows.UI.InheritableBoolean.[False]
                    printPreviewCommands.Commands("cmdTwoPages").Checked = Janus.Windows.UI.InheritableBoolean.[False]
                    Me.PrintPreviewControl1.AutoZoom = False
                    Me.PrintPreviewControl1.Zoom = 1
                    'Here the settings for One Page
                Case 1
                    'marcamos los botones correspondientes
                    printPreviewCommands.Commands("cmdZoom100").Checked = Janus.Windows.UI.InheritableBoolean.[False]
                    printPreviewCommands.Commands("cmdTwoPages").Checked = Janus.Windows.UI.InheritableBoolean.[False]

                    ' With AutoZoom on, the control picks the scale that fits the Rows × Columns
                    ' grid into its visible area.
                    Me.PrintPreviewControl1.AutoZoom = True
                    Me.PrintPreviewControl1.Rows = 1
                    Me.PrintPreviewControl1.Columns = 1
                    'Here the settings for Two Pages
                Case 2
                    printPreviewCommands.Commands("cmdZoom100").Checked = Janus.Windows.UI.InheritableBoolean.[False]
                    printPreviewCommands.Commands("cmdOnePage").Checked = Janus.Windows.UI.InheritableBoolean.[False]
                    'marcamos los botones correspondientes 
                    Me.PrintPreviewControl1.AutoZoom = True
                    Me.PrintPreviewControl1.Rows = 1
                    Me.PrintPreviewControl1.Columns = 2
            End Select
        End Set
    End Property

    ''' <summary>
    ''' The setter does not run for this initial 0, so buttons and control keep their designer state
    ''' until a zoom command is clicked.
    ''' </summary>
    Private _ZoomMode As Integer = 0
    Public Sub New()
        'We call Sub initialice to start the Form
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Any exception from the setup or from the dialog is rethrown wrapped, with
    ''' "PrintPreview:Show" as its message and the original as the inner exception. This overload
    ''' does not listen for edits to the document name box.
    ''' </summary>
    Public Overloads Sub Show(ByVal printDocument As Janus.Windows.TimeLine.TimeLinePrintDocument, _
                              ByVal ownerForm As System.Windows.Forms.Form)
        Try

            Me.Text = "Print Preview "
            mOwnerForm = ownerForm
            'Add a combo box in the print preview toolbar
            'and configure the values shown in the combo and ...
            Dim uiCb As Janus.Windows.EditControls.UIComboBox

            ' The three entries are appended on every call to Show, and the SelectedItemChanged
            ' handler they are wired to has an empty body.
            uiCb = printPreviewCommands.Commands("cmdFittoPage").GetUIComboBox
            uiCb.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
            uiCb.Items.Add("Columns fit to page")
            uiCb.Items.Add("Columns actual size")
            uiCb.Items.Add("Columns zoom to fit")

            'adding the event to detect the change in the combobox
            AddHandler uiCb.SelectedItemChanged, AddressOf comboFitToPage_SelectedItemChanged

            ' Copying the name is best effort: if it fails, the box keeps its old value and the
            ' preview still opens.
            Try
                cmdDocumentName.ControlValue = printDocument.DocumentName
            Catch ex As Exception

            End Try

            'put the document in the preview control

            PrintPreviewControl1.Document = printDocument
            PrintPreviewControl1.Cursor = Utilities.Images.GetEmbeddedCursor(Utilities.Images.CursorNames.ZoomIn)

            'Show the print Preview as Modal dialog
            MyBase.ShowDialog(mOwnerForm)
        Catch ex As Exception
            Throw New Exception("PrintPreview:Show", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Unlike the other overload, this one has no outer Try, so setup errors reach the caller
    ''' unwrapped. It also hooks name edits so they go back into the document.
    ''' </summary>
    Public Overloads Sub Show(ByVal Timeline1 As Janus.Windows.TimeLine.TimeLine, _
                               ByVal ownerForm1 As System.Windows.Forms.Form, _
                               ByVal TimelinePrintDocument1 As Janus.Windows.TimeLine.TimeLinePrintDocument)

        Me.Text = "Print Preview "
        mOwnerForm = ownerForm1
        Me.TimelinePrintDocument = TimelinePrintDocument1
        Me.Timeline = Timeline1
        'Add a combo box in the print preview toolbar
        'and configure the values shown in the combo and ...
        Dim uiCb As Janus.Windows.EditControls.UIComboBox

        uiCb = printPreviewCommands.Commands("cmdFittoPage").GetUIComboBox
        uiCb.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        uiCb.Items.Add("Columns fit to page")
        uiCb.Items.Add("Columns actual size")
        uiCb.Items.Add("Columns zoom to fit")
        Try
            cmdDocumentName.ControlValue = TimelinePrintDocument.DocumentName
        Catch ex As Exception

        End Try

        'adding the event to detect the change in the combobox
        AddHandler uiCb.SelectedItemChanged, AddressOf comboFitToPage_SelectedItemChanged
        AddHandler cmdDocumentName.ControlValueChanged, AddressOf cmdDocumentName_ControlValueChanged

        'put the document in the preview control
        Me.PrintPreviewControl1.Document = Me.TimelinePrintDocument
        Me.PrintPreviewControl1.Cursor = Utilities.Images.GetEmbeddedCursor(Utilities.Images.CursorNames.ZoomIn)
        ' Leaves the control as the click handler leaves it after switching to manual mode: ZoomIn
        ' cursor, AutoZoom off, scale 1.0. The next click then fits one page.
        Me.PrintPreviewControl1.AutoZoom = False
        Me.PrintPreviewControl1.Zoom = 1
        'Show the print Preview as Modal dialog
        MyBase.ShowDialog(mOwnerForm)

    End Sub
    Private Sub cmdDocumentName_ControlValueChanged _
      (ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)

        ' The typed name is copied into the document; reassigning the current document does not
        ' render it again, so the preview is invalidated.
        Dim doc As Printing.PrintDocument = PrintPreviewControl1.Document
        ' Convert.ToString turns a Nothing ControlValue into an empty string, so the document name
        ' is never set to Nothing here.
        doc.DocumentName = Convert.ToString(cmdDocumentName.ControlValue)
        PrintPreviewControl1.Document = doc
        PrintPreviewControl1.InvalidatePreview()


    End Sub

    Private Sub comboFitToPage_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Does the same toggle as Zoom. Fitted → actual size with the ZoomIn cursor; actual size → one
    ''' fitted page with the ZoomOut cursor. The cursor therefore shows the current mode.
    ''' </summary>
    Private Sub PrintPreviewControl1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintPreviewControl1.Click
        If PrintPreviewControl1.AutoZoom Then
            PrintPreviewControl1.Cursor = Gallanex.Common.Utilities.Images.GetEmbeddedCursor( _
            Gallanex.Common.Utilities.Images.CursorNames.ZoomIn)
            PrintPreviewControl1.AutoZoom = False
            PrintPreviewControl1.Zoom = 1
        Else
            PrintPreviewControl1.Cursor = Gallanex.Common.Utilities.Images.GetEmbeddedCursor( _
            Gallanex.Common.Utilities.Images.CursorNames.ZoomOut)
            PrintPreviewControl1.AutoZoom = True
            PrintPreviewControl1.Rows = 1
            PrintPreviewControl1.Columns = 1
        End If
    End Sub

    ''' <summary>
    ''' Command keys are compared with the designer commands' keys, or with literal strings for the
    ''' zoom and refresh commands. Keys whose Case is empty, and keys not listed, are ignored.
    ''' </summary>
    Private Sub Ribbon1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.Ribbon.CommandEventArgs) Handles Ribbon1.CommandClick
        Select Case e.Command.Key
            Case Me.rbnSave.Key

            Case Me.rbnOpen.Key

            Case Me.rbnPageSetup.Key
                Try
                    Dim b As Boolean
                    Dim pageSetup As frmPageSetup
                    Dim pd As PageSetupDialog
                    Dim ps As PageSettings
                    Dim defaultLayout As Boolean
                    b = True

                    Cursor = Cursors.WaitCursor

                    pageSetup = New frmPageSetup

                    ' The page setup form is shown modally and disposed; only after it closes is
                    ' the preview invalidated, so any page setting it changed is shown.
                    pageSetup.ShowDialog()
                    pageSetup.Dispose()
                    Me.PrintPreviewControl1.InvalidatePreview()

                    Cursor = Cursors.Default
                Catch ex As Exception
                    Throw ex
                End Try
            Case Me.rbnPrint.Key
                Try
                    ' The dialog edits the preview document's own PrinterSettings object. The page
                    ' bounds copied below set the range that AllowSomePages lets the user pick
                    ' from.
                    PrintDialog1.Document = Me.PrintPreviewControl1.Document
                    PrintDialog1.PrinterSettings = Me.PrintPreviewControl1.Document.PrinterSettings
                    DirectCast(PrintDialog1.PrinterSettings, System.Drawing.Printing.PrinterSettings).FromPage = DirectCast(DirectCast(Me.PrintPreviewControl1.Document, Janus.Windows.TimeLine.TimeLinePrintDocument).PrinterSettings, System.Drawing.Printing.PrinterSettings).FromPage
                    DirectCast(PrintDialog1.PrinterSettings, System.Drawing.Printing.PrinterSettings).ToPage = DirectCast(DirectCast(Me.PrintPreviewControl1.Document, Janus.Windows.TimeLine.TimeLinePrintDocument).PrinterSettings, System.Drawing.Printing.PrinterSettings).ToPage
                    DirectCast(PrintDialog1.PrinterSettings, System.Drawing.Printing.PrinterSettings).MinimumPage = DirectCast(DirectCast(Me.PrintPreviewControl1.Document, Janus.Windows.TimeLine.TimeLinePrintDocument).PrinterSettings, System.Drawing.Printing.PrinterSettings).MinimumPage
                    DirectCast(PrintDialog1.PrinterSettings, System.Drawing.Printing.PrinterSettings).MaximumPage = DirectCast(DirectCast(Me.PrintPreviewControl1.Document, Janus.Windows.TimeLine.TimeLinePrintDocument).PrinterSettings, System.Drawing.Printing.PrinterSettings).MaximumPage
                    PrintDialog1.AllowSomePages = True
                    PrintDialog1.AllowSelection = True
                    PrintDialog1.AllowPrintToFile = False
                    PrintDialog1.PrintToFile = False
                    PrintDialog1.ShowHelp = False
                    PrintDialog1.ShowNetwork = True

                    Dim result As DialogResult = PrintDialog1.ShowDialog()


                    If (result = DialogResult.OK) Then

                        ' The settings chosen in the dialog are written back before Print, so the
                        ' chosen printer and page range apply. The form then closes; on Cancel the
                        ' preview stays open.
                        Me.PrintPreviewControl1.Document.PrinterSettings = PrintDialog1.PrinterSettings
                        Me.PrintPreviewControl1.Document.Print()

                        Me.Close()

                    End If

                Catch ex As Exception
                    ' Only a message exactly equal to "The RPC server is unavailable" (29
                    ' characters, so it passes the > 28 check) becomes a warning box. Any other
                    ' message, including a shorter one or the same text in other wording or case,
                    ' is rethrown.
                    If ex.Message.Length > 28 Then

                        If ex.Message = "The RPC server is unavailable" Then
                            MessageBox.Show("The printer is not avialable at this time.", "Print", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            Throw ex
                        End If

                    Else
                        Throw ex
                    End If

                End Try
            Case Me.rbnScale.Key

            Case Me.rbnMargins.Key

            Case Me.rbnOrientation.Key
                ' Each click flips portrait and landscape on the document's default page settings;
                ' invalidating renders the pages again in the new orientation.
                PrintPreviewControl1.Document.DefaultPageSettings.Landscape = _
                    Not PrintPreviewControl1.Document.DefaultPageSettings.Landscape
                PrintPreviewControl1.InvalidatePreview()
            Case Me.rbnSize.Key

            Case Me.rbPreviousPage.Key
                ' The timeline is moved first and then the preview is invalidated, so the pages it
                ' renders reflect the new position.
                If Timeline IsNot Nothing Then
                    Timeline.MovePrevious()
                    PrintPreviewControl1.InvalidatePreview()
                End If
            Case Me.rbnNextPage.Key
                If Timeline IsNot Nothing Then
                    Timeline.MoveNext()
                    PrintPreviewControl1.InvalidatePreview()
                End If
            Case Me.rbnZoom.Key
                Zoom()
            ' These literal keys go through the ZoomMode setter, which also updates the checked
            ' state of the other zoom buttons.
            Case "cmdZoom100"
                ZoomMode = 0
            Case "cmdOnePage"
                ZoomMode = 1
            Case "cmdTwoPages"
                ZoomMode = 2
            Case Me.rbnExportto.Key

            Case Me.rbnEmail.Key

            Case Me.rbnClose.Key
                Me.Close()
            Case "cmdRefresh"
                Try
                    ' After the two-argument overload this field is Nothing; the access throws,
                    ' the empty Catch skips it, and only the invalidation below runs.
                    cmdDocumentName.ControlValue = TimelinePrintDocument.DocumentName
                Catch ex As Exception

                End Try
                PrintPreviewControl1.InvalidatePreview()
        End Select
    End Sub


    ' Get The number of pages to print
    Private Function NumberOfPages() As Integer
        ' Counts the rendered preview pages through reflection on non-public PrintPreviewControl
        ' members. It calls CalculatePageInfo so the page list is built, then reads the pageInfo
        ' array. If either member is not found, GetMethod or GetField returns Nothing and the
        ' following call throws.
        Dim ctrlType As Type
        ctrlType = GetType(PrintPreviewControl)

        ' Invocamos el méthodo privado CalculatePageInfo con reflexion y asi calculamos pageInfo
        Dim calculateMet As MethodInfo
        calculateMet = ctrlType.GetMethod("CalculatePageInfo", BindingFlags.Instance Or _
                                                           BindingFlags.NonPublic)
        calculateMet.Invoke(PrintPreviewControl1, Nothing)

        ' Inspeccionamos el campo privado Pageinfo  con Reflection
        Dim pageInfoMember As FieldInfo
        pageInfoMember = ctrlType.GetField("pageInfo", BindingFlags.Instance Or _
                                                       BindingFlags.NonPublic)
        Dim info() As System.Drawing.Printing.PreviewPageInfo = _
                 CType(pageInfoMember.GetValue(PrintPreviewControl1), _
                           PreviewPageInfo())

        ' One PreviewPageInfo per page, so a three-page document gives an array of length 3 and
        ' the function returns 3.
        Return info.Length
    End Function
    ' Toggles the preview between manual zoom at actual size and automatic zoom on one page
    Private Sub Zoom()
        'If the Preview is in AutoZoom mode 
        If PrintPreviewControl1.AutoZoom Then
            'It's in autoZoom so we put it in manual Zoom
            PrintPreviewControl1.Cursor = Gallanex.Common.Utilities.Images.GetEmbeddedCursor( _
            Gallanex.Common.Utilities.Images.CursorNames.ZoomIn)
            'In manual mode
            PrintPreviewControl1.AutoZoom = False
            'Normal size
            PrintPreviewControl1.Zoom = 1
        Else
            'It's set in manual Zoom so we put autozoom
            PrintPreviewControl1.Cursor = Gallanex.Common.Utilities.Images.GetEmbeddedCursor( _
            Gallanex.Common.Utilities.Images.CursorNames.ZoomOut)
            'In autozoom mode
            PrintPreviewControl1.AutoZoom = True
            'The zoom will be for one page
            PrintPreviewControl1.Rows = 1
            PrintPreviewControl1.Columns = 1
        End If
    End Sub

End Class
