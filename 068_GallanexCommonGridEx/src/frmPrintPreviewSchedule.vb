' Shows a modal print preview of a Janus schedule print document, with ribbon commands for page
' setup, printing, orientation, zoom and paging. Each Show overload stores the document in fields,
' fills the fit-to-page combo and binds the document to PrintPreviewControl1. It then blocks in
' ShowDialog until the form closes. The three-argument overload also stores the schedule.
' Ribbon1_CommandClick dispatches each command by key, changes the shared document or schedule,
' and calls InvalidatePreview so the pages are drawn again. Zoom state lives only in
' PrintPreviewControl1's AutoZoom, Zoom, Rows and Columns, which the click handler, Zoom and the
' ZoomMode property all rewrite.
Imports System.Drawing.Printing

Public Class frmPrintPreviewSchedule
    ''' <summary>
    ''' The document being previewed and printed; both Show overloads set it, and the page setup,
    ''' header and refresh commands read it.
    ''' </summary>
    Dim SchedulePrintDocument As Janus.Windows.Schedule.SchedulePrintDocument
    ''' <summary>
    ''' Stays Nothing unless the schedule overload ran; Previous/Next and the page setup view both
    ''' test for that.
    ''' </summary>
    Dim Schedule As Janus.Windows.Schedule.Schedule
    ''' <summary>
    ''' Passed to ShowDialog as the owner of the modal preview.
    ''' </summary>
    Dim mOwnerForm As Form
    Dim _ZoomMode As Integer

    ''' <summary>
    ''' Maps 0 to actual size (Zoom 1), 1 to a single page fitted to the control, and 2 to two pages
    ''' side by side, and unchecks the other two zoom commands. Case 0 leaves Rows and Columns as
    ''' they were, and any other value is only stored.
    ''' </summary>
    Friend Property ZoomMode() As Integer
        Get
            Return _ZoomMode
        End Get

        Set(ByVal Value As Integer)
            _ZoomMode = Value
            Select Case Value
                Case 0
                    printPreviewCommands.Commands("cmdOnePage").Checked = Janus.Windows.UI.InheritableBoolean.False
                    printPreviewCommands.Commands("cmdTwoPages").Checked = Janus.Windows.UI.InheritableBoolean.False
                    PrintPreviewControl1.AutoZoom = False
                    PrintPreviewControl1.Zoom = 1
                Case 1
                    printPreviewCommands.Commands("cmdZoom100").Checked = Janus.Windows.UI.InheritableBoolean.False
                    printPreviewCommands.Commands("cmdTwoPages").Checked = Janus.Windows.UI.InheritableBoolean.False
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

    Public Sub New()
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' This overload never sets Schedule and never wires the name box to the header. Previous/Next
    ''' and renaming depend on the other overload.
    ''' </summary>
    Public Overloads Sub Show(printDocument As Janus.Windows.Schedule.SchedulePrintDocument, ownerForm As Form)
        Try
            Me.Text = "Print Preview "
            mOwnerForm = ownerForm
            ' Kept in the field so page setup, printing and refresh work on this document.
            SchedulePrintDocument = printDocument

            Dim combo As Janus.Windows.EditControls.UIComboBox = printPreviewCommands.Commands("cmdFittoPage").GetUIComboBox

            combo.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
            combo.Items.Add("Columns fit to page")
            combo.Items.Add("Columns actual size")
            combo.Items.Add("Columns zoom to fit")
            AddHandler combo.SelectedItemChanged, AddressOf comboFitToPage_SelectedItemChanged


            ' A failure reading the name is ignored, and the box keeps its previous value.
            Try
                Me.cmdDocumentName.ControlValue = printDocument.DocumentName
            Catch ex As Exception

            End Try

            Me.PrintPreviewControl1.Document = printDocument
            Me.PrintPreviewControl1.Cursor = Gallanex.Common.Utilities.Images.GetEmbeddedCursor(Gallanex.Common.Utilities.Images.CursorNames.ZoomOut)

            ' Modal, so Show returns only after the preview closes.
            Me.ShowDialog(mOwnerForm)
        Catch ex As Exception
            ' Any failure is rethrown as a new exception, with the original kept as
            ' InnerException.
            Throw New Exception("PrintPreview:Show", ex)
        End Try
    End Sub

    Public Overloads Sub Show(schedule1 As Janus.Windows.Schedule.Schedule, ownerForm1 As Form, schedulePrintDocument1 As Janus.Windows.Schedule.SchedulePrintDocument)
        Me.Text = "Print Preview "
        mOwnerForm = ownerForm1
        SchedulePrintDocument = schedulePrintDocument1
        Schedule = schedule1

        ' In month view, the ninth visible date picks the month, and the schedule moves to day 1
        ' of it: a date in month M of year Y gives day 1 of month M, year Y.
        If Schedule.View = Janus.Windows.Schedule.ScheduleView.MonthView Then
            Dim date1 As Date = Schedule.Dates(8)
            Schedule.Date = New Date(date1.Year, date1.Month, 1)

        End If


        Dim combo As Janus.Windows.EditControls.UIComboBox = printPreviewCommands.Commands("cmdFittoPage").GetUIComboBox

        combo.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        combo.Items.Add("Columns fit to page")
        combo.Items.Add("Columns actual size")
        combo.Items.Add("Columns zoom to fit")

        Try
            Me.cmdDocumentName.ControlValue = SchedulePrintDocument.DocumentName
        Catch ex As Exception

        End Try

        ' The handlers are attached after the name box is filled, so the initial DocumentName does
        ' not pass through cmdDocumentName_ControlValueChanged into HeaderCenter.
        AddHandler combo.SelectedItemChanged, AddressOf comboFitToPage_SelectedItemChanged
        AddHandler Me.cmdDocumentName.ControlValueChanged, AddressOf cmdDocumentName_ControlValueChanged

        ' The date header is turned off before the first render of the document.
        SchedulePrintDocument.ShowDateHeader = False

        Me.PrintPreviewControl1.Document = SchedulePrintDocument
        Me.PrintPreviewControl1.Cursor = Gallanex.Common.Utilities.Images.GetEmbeddedCursor(Gallanex.Common.Utilities.Images.CursorNames.ZoomOut)


        ' The preview opens at actual size, matching the ZoomOut cursor set just above.
        Me.PrintPreviewControl1.AutoZoom = False
        Me.PrintPreviewControl1.Zoom = 1

        Me.ShowDialog(mOwnerForm)
    End Sub

    Private Sub cmdDocumentName_ControlValueChanged(sender As Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        ' sender is late-bound here; its ControlValue, the text in the name box, becomes the
        ' centered page header.
        Me.SchedulePrintDocument.HeaderCenter = sender.controlvalue
        ' Reassigning the document does not render it again, so the preview is invalidated.
        Dim doc = Me.PrintPreviewControl1.Document
        Me.PrintPreviewControl1.Document = doc
        Me.PrintPreviewControl1.InvalidatePreview()
    End Sub

    Private Sub comboFitToPage_SelectedItemChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

#Region " "
    Private Sub PrintPreviewControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewControl1.Click
        ' Each click toggles between fitting one page to the control and actual size, and the
        ' cursor is swapped to match the new state.
        If Me.PrintPreviewControl1.AutoZoom Then
            Me.PrintPreviewControl1.Cursor = Gallanex.Common.Utilities.Images.GetEmbeddedCursor(Gallanex.Common.Utilities.Images.CursorNames.ZoomOut)
            Me.PrintPreviewControl1.AutoZoom = False
            Me.PrintPreviewControl1.Zoom = 1

        Else
            Me.PrintPreviewControl1.Cursor = Gallanex.Common.Utilities.Images.GetEmbeddedCursor(Gallanex.Common.Utilities.Images.CursorNames.ZoomIn)
            Me.PrintPreviewControl1.AutoZoom = True
            Me.PrintPreviewControl1.Rows = 1
            Me.PrintPreviewControl1.Columns = 1

        End If
    End Sub

    Private Sub Ribbon1_CommandClick(sender As Object, e As Janus.Windows.Ribbon.CommandEventArgs) Handles Ribbon1.CommandClick
        Select Case e.Command.Key
            Case Me.rbnSave.Key

            Case Me.rbnOpen.Key

            Case Me.rbnPageSetup.Key

                Try
                    Dim properties As Boolean = True
                    Me.Cursor = Cursors.WaitCursor

                    Dim form As New frmPageSetup
                    ' The page setup form edits the shared document directly; once it is disposed,
                    ' the preview is redrawn so the new settings show.
                    form.schedulePrintDocument = SchedulePrintDocument
                    ' Schedule is set only by the schedule overload of Show, so the view is passed
                    ' only when that overload was used.
                    If Schedule IsNot Nothing Then form.currentView = Schedule.View


                    form.ShowDialog()
                    form.Dispose()
                    Me.PrintPreviewControl1.InvalidatePreview()
                    Me.Cursor = Cursors.Default
                Catch ex As Exception
                    Throw ex
                End Try

            Case Me.rbnPrint.Key
                Try

                    PrintDialog1.Document = PrintPreviewControl1.Document


                    ' The dialog starts from the document's own printer settings, and the
                    ' page-range fields are then copied again from the same document.
                    PrintDialog1.PrinterSettings = PrintPreviewControl1.Document.PrinterSettings
                    PrintDialog1.PrinterSettings.FromPage = CType(Me.PrintPreviewControl1.Document, Janus.Windows.Schedule.SchedulePrintDocument).PrinterSettings.FromPage
                    PrintDialog1.PrinterSettings.ToPage = CType(Me.PrintPreviewControl1.Document, Janus.Windows.Schedule.SchedulePrintDocument).PrinterSettings.ToPage
                    PrintDialog1.PrinterSettings.MinimumPage = CType(Me.PrintPreviewControl1.Document, Janus.Windows.Schedule.SchedulePrintDocument).PrinterSettings.MinimumPage
                    PrintDialog1.PrinterSettings.MaximumPage = CType(Me.PrintPreviewControl1.Document, Janus.Windows.Schedule.SchedulePrintDocument).PrinterSettings.MaximumPage

                    ' Page ranges and selection are offered, but printing to a file is not.
                    PrintDialog1.AllowSomePages = True
                    PrintDialog1.AllowSelection = True
                    PrintDialog1.AllowPrintToFile = False
                    PrintDialog1.PrintToFile = False
                    PrintDialog1.ShowHelp = False
                    PrintDialog1.ShowNetwork = True


                    ' Only OK prints: the chosen settings go back to the document, it prints, and
                    ' the preview closes. Cancel leaves the preview open.
                    Dim result = PrintDialog1.ShowDialog
                    If result = Windows.Forms.DialogResult.OK Then
                        PrintPreviewControl1.Document.PrinterSettings = PrintDialog1.PrinterSettings
                        PrintPreviewControl1.Document.Print()
                        Me.Close()
                    End If

                Catch ex As Exception
                    ' Only the exact RPC-unavailable message is turned into a printer warning.
                    ' That message has 29 characters, so it passes the length test; every other
                    ' exception is rethrown.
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
                'method not, printing processing has to be changed

            Case Me.rbnMargins.Key
                'method not, printing processing has to be changed

            Case Me.rbnOrientation.Key
                ' Flips between portrait and landscape in the document's default page settings,
                ' then redraws.
                PrintPreviewControl1.Document.DefaultPageSettings.Landscape = Not (PrintPreviewControl1.Document.DefaultPageSettings.Landscape)
                PrintPreviewControl1.InvalidatePreview()

            Case Me.rbnSize.Key
                'method not, printing processing has to be changed

            Case Me.rbPreviousPage.Key
                ' Paging moves the schedule's displayed range rather than the preview page, and
                ' only when a schedule was supplied.
                If Me.Schedule IsNot Nothing Then
                    Me.Schedule.MovePrevious()
                    PrintPreviewControl1.InvalidatePreview()
                End If

            Case Me.rbnNextPage.Key
                If Me.Schedule IsNot Nothing Then
                    Me.Schedule.MoveNext()
                    PrintPreviewControl1.InvalidatePreview()
                End If

            Case Me.rbnZoom.Key
                Zoom()

            ' These three zoom commands are matched by literal key and go through the ZoomMode
            ' property.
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
                    ' Reloads the name box from DocumentName; errors are ignored, and the preview
                    ' is redrawn either way.
                    Me.cmdDocumentName.ControlValue = SchedulePrintDocument.DocumentName
                Catch ex As Exception

                End Try

                PrintPreviewControl1.InvalidatePreview()
        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Counts preview pages by invoking PrintPreviewControl's non-public CalculatePageInfo, which
    ''' lays the pages out, then returning the length of its non-public pageInfo array. It depends
    ''' on those internal members existing under exactly these names.
    ''' </summary>
    Private Function NumberOfPages() As Integer

        ' Calculate PageInfo
        Dim t As Type = GetType(PrintPreviewControl)
        Dim mi As System.Reflection.MethodInfo = t.GetMethod("CalculatePageInfo", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        mi.Invoke(Me.PrintPreviewControl1, Nothing)

        ' Get the PrintInfo
        Dim fi As System.Reflection.FieldInfo = t.GetField("pageInfo", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        Dim pi As PreviewPageInfo() = CType(fi.GetValue(Me.PrintPreviewControl1), PreviewPageInfo())

        Return pi.Length()
    End Function

    ''' <summary>
    ''' Does the same toggle as clicking the preview, for the ribbon zoom command.
    ''' </summary>
    Private Sub Zoom()
        If Me.PrintPreviewControl1.AutoZoom Then
            Me.PrintPreviewControl1.Cursor = Gallanex.Common.Utilities.Images.GetEmbeddedCursor(Gallanex.Common.Utilities.Images.CursorNames.ZoomOut)
            Me.PrintPreviewControl1.AutoZoom = False
            Me.PrintPreviewControl1.Zoom = 1

        Else
            Me.PrintPreviewControl1.Cursor = Gallanex.Common.Utilities.Images.GetEmbeddedCursor(Gallanex.Common.Utilities.Images.CursorNames.ZoomIn)
            Me.PrintPreviewControl1.AutoZoom = True
            Me.PrintPreviewControl1.Rows = 1
            Me.PrintPreviewControl1.Columns = 1

        End If
    End Sub

End Class
