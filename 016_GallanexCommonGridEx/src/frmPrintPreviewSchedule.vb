' Shows a Janus schedule print document in a modal print preview, driven by a ribbon and a command
' bar. Either Show overload stores the document (the three-argument form also stores the
' schedule), fills the fit-to-page combo, binds the document to PrintPreviewControl1 and blocks in
' ShowDialog until the form closes. Ribbon commands then work on that one bound document: page
' setup, orientation, printing, moving the schedule and zooming through Zoom or ZoomMode. Most of
' these end with InvalidatePreview so the pages are rebuilt from the changed document or schedule.
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.GridEX
Public Class frmPrintPreviewSchedule
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set by both Show overloads; the document-name handler, page setup and Refresh all work on
    ''' this same instance.
    ''' </summary>
    Dim SchedulePrintDocument As Janus.Windows.Schedule.SchedulePrintDocument
    ''' <summary>
    ''' Stays Nothing unless the three-argument Show ran; the page navigation and page setup
    ''' branches test for that.
    ''' </summary>
    Dim Schedule As Janus.Windows.Schedule.Schedule

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Dim mOwnerForm As Form
    ''' <summary>
    ''' Previews a document with no schedule, so Previous/Next Page do nothing here and
    ''' document-name edits are not wired to the header. Any failure is rethrown wrapped in an
    ''' Exception whose message is "PrintPreview:Show", with the original as InnerException.
    ''' </summary>
    Public Overloads Sub Show(ByVal printDocument As Janus.Windows.Schedule.SchedulePrintDocument, ByVal ownerForm As Form)
        Try
            Me.Text = "Print Preview "
            mOwnerForm = ownerForm
            SchedulePrintDocument = printDocument
            ' The combo items and handler are added on every call, so a second Show on the same
            ' instance appends a second set of the three entries.
            Dim combo As Janus.Windows.EditControls.UIComboBox = printPreviewCommands.Commands("cmdFittoPage").GetUIComboBox
            combo.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
            combo.Items.Add("Columns fit to page")
            combo.Items.Add("Columns actual size")
            combo.Items.Add("Columns zoom to fit")
            AddHandler combo.SelectedItemChanged, AddressOf Me.comboFitToPage_SelectedItemChanged
            ' Failures while reading DocumentName or setting the text box are swallowed, so the
            ' preview still opens without a name.
            Try
                cmdDocumentName.ControlValue = printDocument.DocumentName
            Catch ex As Exception
            End Try


            PrintPreviewControl1.Document = printDocument
            PrintPreviewControl1.Cursor = Utilities.Images.GetEmbeddedCursor(Utilities.Images.CursorNames.Arrow)
            ' Blocks until the preview closes; the owner keeps the dialog above the calling form.
            Me.ShowDialog(mOwnerForm)
        Catch ex As Exception
            Throw New Exception("PrintPreview:Show", ex)
        End Try
    End Sub
    Public Overloads Sub Show(ByVal schedule1 As Janus.Windows.Schedule.Schedule, ByVal ownerForm1 As Form, ByVal schedulePrintDocument1 As Janus.Windows.Schedule.SchedulePrintDocument)
        Me.Text = "Print Preview "
        mOwnerForm = ownerForm1
        SchedulePrintDocument = schedulePrintDocument1
        Schedule = schedule1
        ' In month view the schedule date is moved to the first day of the month of the ninth
        ' entry in Dates; for example, if that entry falls on the 17th of a month, Date becomes
        ' the 1st of the same month.
        If Schedule.View = Janus.Windows.Schedule.ScheduleView.MonthView Then
            Dim dt1 As Date = Schedule.Dates(8)
            Schedule.Date = New Date(dt1.Year, dt1.Month, 1)
        End If
        Dim combo As Janus.Windows.EditControls.UIComboBox = printPreviewCommands.Commands("cmdFittoPage").GetUIComboBox
        combo.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        combo.Items.Add("Columns fit to page")
        combo.Items.Add("Columns actual size")
        combo.Items.Add("Columns zoom to fit")
        Try
            cmdDocumentName.ControlValue = SchedulePrintDocument.DocumentName
        Catch ex As Exception
        End Try
        AddHandler combo.SelectedItemChanged, AddressOf Me.comboFitToPage_SelectedItemChanged
        ' Only this overload wires the name box, so typing a name changes the printed center
        ' header only in schedule mode.
        AddHandler cmdDocumentName.ControlValueChanged, AddressOf Me.cmdDocumentName_ControlValueChanged
        SchedulePrintDocument.ShowDateHeader = False
        PrintPreviewControl1.Document = SchedulePrintDocument
        PrintPreviewControl1.Cursor = Utilities.Images.GetEmbeddedCursor(Utilities.Images.CursorNames.Arrow)
        ' Starts at actual size with AutoZoom off, which matches the arrow cursor; the first click
        ' or Zoom command then switches to whole-page fit.
        PrintPreviewControl1.AutoZoom = False
        PrintPreviewControl1.Zoom = 1

        Me.ShowDialog(mOwnerForm)
    End Sub
    ''' <summary>
    ''' Copies the edited name into the center header. sender is read late-bound, so the lowercase
    ''' member name still resolves.
    ''' </summary>
    Private Sub cmdDocumentName_ControlValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        SchedulePrintDocument.HeaderCenter = sender.controlvalue
        Dim dp As System.Drawing.Printing.PrintDocument = PrintPreviewControl1.Document
        ' Assigning the same document again does not rebuild its pages, so the preview is
        ' invalidated to show the new header text.
        Me.PrintPreviewControl1.Document = dp
        Me.PrintPreviewControl1.InvalidatePreview()
    End Sub
    Private Sub comboFitToPage_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Toggles between actual size and one page fitted to the control. The ZoomIn cursor shows
    ''' while auto-zoomed, meaning the next click returns to 100%. Zoom applies the same toggle for
    ''' the ribbon button.
    ''' </summary>
    Private Sub PrintPreviewControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewControl1.Click
        If Me.PrintPreviewControl1.AutoZoom = True Then
            Me.PrintPreviewControl1.Cursor = Utilities.Images.GetEmbeddedCursor(Utilities.Images.CursorNames.Arrow)
            Me.PrintPreviewControl1.AutoZoom = False
            Me.PrintPreviewControl1.Zoom = 1
        Else
            Me.PrintPreviewControl1.Cursor = Utilities.Images.GetEmbeddedCursor(Utilities.Images.CursorNames.ZoomIn)
            Me.PrintPreviewControl1.AutoZoom = True
            Me.PrintPreviewControl1.Rows = 1
            Me.PrintPreviewControl1.Columns = 1
        End If
    End Sub
    ''' <summary>
    ''' Dispatches on the command key; several keys simply Return and do nothing.
    ''' </summary>
    Private Sub Ribbon1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.Ribbon.CommandEventArgs) Handles Ribbon1.CommandClick
        Select Case e.Command.Key
            Case rbnSave.Key
                Return
            Case rbnOpen.Key
                Return
            Case rbnPageSetup.Key
                Try

                    Dim showNewSetup As Boolean = True
                    If showNewSetup Then
                        Me.Cursor = Cursors.WaitCursor
                        ' The page setup form edits the shared document directly; after its modal
                        ' dialog closes, the form is disposed and the preview rebuilt to show the
                        ' new settings.
                        Dim ps As New frmPageSetup()
                        ps.schedulePrintDocument = SchedulePrintDocument
                        ' Schedule is only set by the three-argument Show, so the view is passed
                        ' only when that overload was used.
                        If Schedule IsNot Nothing Then ps.currentView = Schedule.View
                        ps.ShowDialog()
                        ps.Dispose()
                        Me.PrintPreviewControl1.InvalidatePreview()
                        Me.Cursor = Cursors.Default
                    Else
                        ' Standard dialog path: settings are written back and the preview rebuilt
                        ' only when the user confirms with OK.
                        Dim psd As New PageSetupDialog
                        psd.PageSettings = Me.PrintPreviewControl1.Document.DefaultPageSettings
                        If psd.ShowDialog() = DialogResult.OK Then
                            Me.PrintPreviewControl1.Document.DefaultPageSettings = psd.PageSettings
                            Me.PrintPreviewControl1.InvalidatePreview()
                        End If
                    End If
                Catch ex As Exception
                    Throw ex
                End Try

            Case rbnPrint.Key
                Try
                    ' The dialog is bound to the previewed document and its printer settings, with
                    ' the page range and limits taken from the document, so the user sees the
                    ' current range.
                    PrintDialog1.Document = Me.PrintPreviewControl1.Document
                    PrintDialog1.PrinterSettings = Me.PrintPreviewControl1.Document.PrinterSettings
                    PrintDialog1.PrinterSettings.FromPage = DirectCast(PrintPreviewControl1.Document, Janus.Windows.Schedule.SchedulePrintDocument).PrinterSettings.FromPage
                    PrintDialog1.PrinterSettings.ToPage = DirectCast(PrintPreviewControl1.Document, Janus.Windows.Schedule.SchedulePrintDocument).PrinterSettings.ToPage
                    PrintDialog1.PrinterSettings.MinimumPage = DirectCast(PrintPreviewControl1.Document, Janus.Windows.Schedule.SchedulePrintDocument).PrinterSettings.MinimumPage
                    PrintDialog1.PrinterSettings.MaximumPage = DirectCast(PrintPreviewControl1.Document, Janus.Windows.Schedule.SchedulePrintDocument).PrinterSettings.MaximumPage
                    ' AllowSomePages lets the user pick From/To pages within
                    ' MinimumPage..MaximumPage; printing to file is turned off.
                    PrintDialog1.AllowSomePages = True
                    PrintDialog1.AllowSelection = True
                    PrintDialog1.AllowPrintToFile = False
                    PrintDialog1.PrintToFile = False
                    PrintDialog1.ShowHelp = False
                    PrintDialog1.ShowNetwork = True

                    Dim result As DialogResult = PrintDialog1.ShowDialog()
                    ' On OK the chosen settings go back to the document, it prints, and the
                    ' preview closes; on Cancel nothing changes.
                    If result = DialogResult.OK Then
                        Me.PrintPreviewControl1.Document.PrinterSettings = Me.PrintDialog1.PrinterSettings

                        Me.PrintPreviewControl1.Document.Print()
                        Me.Close()
                    End If
                Catch ex As Exception
                    ' Only a message equal to "The RPC server is unavailable" (29 characters, so
                    ' it passes the >28 check) becomes a warning box; every other exception is
                    ' rethrown.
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
            Case rbnScale.Key
                Return
            Case rbnMargins.Key
                Return
            Case rbnOrientation.Key
                ' Flips portrait/landscape on the document's default page settings; invalidating
                ' rebuilds the pages in the new orientation.
                Me.PrintPreviewControl1.Document.DefaultPageSettings.Landscape = Not Me.PrintPreviewControl1.Document.DefaultPageSettings.Landscape
                Me.PrintPreviewControl1.InvalidatePreview()
            Case rbnSize.Key
                Return
            Case rbPreviousPage.Key
                ' Moves the schedule's displayed range back (or forward below) and rebuilds the
                ' preview; without a schedule the button does nothing.
                If Schedule IsNot Nothing Then
                    Schedule.MovePrevious()
                    Me.PrintPreviewControl1.InvalidatePreview()
                End If
            Case rbnNextPage.Key
                If Schedule IsNot Nothing Then
                    Schedule.MoveNext()
                    Me.PrintPreviewControl1.InvalidatePreview()
                End If
            Case rbnZoom.Key
                Zoom()
            ' These command-bar keys are plain strings rather than ribbon fields; each goes
            ' through the ZoomMode setter.
            Case "cmdZoom100"
                ZoomMode = 0
            Case "cmdOnePage"
                ZoomMode = 1
            Case "cmdTwoPages"
                ZoomMode = 2
            Case rbnExportto.Key
                Return
            Case rbnEmail.Key
                Return
            Case rbnClose.Key
                Me.Close()
            ' Reloads the document name into the text box and rebuilds the preview.
            Case "cmdRefresh"
                Try
                    cmdDocumentName.ControlValue = SchedulePrintDocument.DocumentName
                Catch ex As Exception
                End Try

                Me.PrintPreviewControl1.InvalidatePreview()

        End Select
    End Sub
    ''' <summary>
    ''' Counts preview pages through reflection: it invokes the non-public CalculatePageInfo on the
    ''' WinForms PrintPreviewControl and then reads its private pageInfo array, one entry per
    ''' generated page. If either member name is not found, GetMethod or GetField returns Nothing
    ''' and the next call throws a NullReferenceException.
    ''' </summary>
    Private Function NumberOfPages() As Integer
        Dim printPreviewControlType As Type = GetType(PrintPreviewControl)
        Dim calculatePageInfoMethod As System.Reflection.MethodInfo = printPreviewControlType.GetMethod("CalculatePageInfo", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        calculatePageInfoMethod.Invoke(Me.PrintPreviewControl1, Nothing)
        Dim pageInfoField As System.Reflection.FieldInfo = printPreviewControlType.GetField("pageInfo", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        Dim pageInfo As Printing.PreviewPageInfo() = CType(pageInfoField.GetValue(PrintPreviewControl1), Printing.PreviewPageInfo())
        Return pageInfo.Length
    End Function
    ''' <summary>
    ''' Ribbon counterpart of the preview click: actual size with the arrow cursor, or one page
    ''' auto-fitted with the ZoomIn cursor.
    ''' </summary>
    Private Sub Zoom()
        If PrintPreviewControl1.AutoZoom = True Then
            Me.PrintPreviewControl1.Cursor = Utilities.Images.GetEmbeddedCursor(Utilities.Images.CursorNames.Arrow)
            Me.PrintPreviewControl1.AutoZoom = False
            Me.PrintPreviewControl1.Zoom = 1
        Else
            Me.PrintPreviewControl1.Cursor = Utilities.Images.GetEmbeddedCursor(Utilities.Images.CursorNames.ZoomIn)
            Me.PrintPreviewControl1.AutoZoom = True
            Me.PrintPreviewControl1.Rows = 1
            Me.PrintPreviewControl1.Columns = 1
        End If
    End Sub
    ''' <summary>
    ''' Backing store for ZoomMode: 0 = actual size, 1 = one page fitted, 2 = two pages side by side
    ''' fitted.
    ''' </summary>
    Private mZoomMode As Integer
    Friend Property ZoomMode() As Integer
        Get
            Return Me.mZoomMode
        End Get
        Set(ByVal Value As Integer)
            ' The setter clears the check marks on the two other zoom commands and leaves the
            ' chosen one as the command bar set it. Values other than 0–2 are stored but change
            ' nothing. The cursor is not updated, so after mode 2 the next click (AutoZoom True)
            ' returns to actual size.
            Me.mZoomMode = Value
            Select Case Value
                Case 0
                    Me.printPreviewCommands.Commands.Item("cmdOnePage").Checked = Janus.Windows.UI.InheritableBoolean.[False]
                    Me.printPreviewCommands.Commands.Item("cmdTwoPages").Checked = Janus.Windows.UI.InheritableBoolean.[False]

                    Me.PrintPreviewControl1.AutoZoom = False
                    Me.PrintPreviewControl1.Zoom = 1
                Case 1
                    Me.printPreviewCommands.Commands.Item("cmdZoom100").Checked = Janus.Windows.UI.InheritableBoolean.[False]
                    Me.printPreviewCommands.Commands.Item("cmdTwoPages").Checked = Janus.Windows.UI.InheritableBoolean.[False]

                    Me.PrintPreviewControl1.AutoZoom = True
                    Me.PrintPreviewControl1.Rows = 1
                    Me.PrintPreviewControl1.Columns = 1
                Case 2
                    Me.printPreviewCommands.Commands.Item("cmdZoom100").Checked = Janus.Windows.UI.InheritableBoolean.[False]
                    Me.printPreviewCommands.Commands.Item("cmdOnePage").Checked = Janus.Windows.UI.InheritableBoolean.[False]

                    Me.PrintPreviewControl1.AutoZoom = True
                    Me.PrintPreviewControl1.Rows = 1
                    Me.PrintPreviewControl1.Columns = 2
            End Select
        End Set
    End Property
End Class
