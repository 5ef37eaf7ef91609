' Print preview dialog for a Janus timeline print document, shown modally over a caller's form.
' Each Show overload fills the fit-to-page combo, copies the document name into the name command,
' assigns the document to PrintPreviewControl1 and then blocks in ShowDialog. While the dialog is
' open, ribbon command clicks change the zoom, orientation and page setup, print the document, or
' step the stored timeline and re-render. The Timeline and TimelinePrintDocument fields are filled
' only by the three-argument overload; the page-step and refresh commands read them.
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Public Class frmPrintPreviewTimeline
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
    ''' <summary>
    ''' Set only by the three-argument Show; cmdRefresh reads its name from here rather than from
    ''' the control's current document.
    ''' </summary>
    Dim TimelinePrintDocument As Janus.Windows.TimeLine.TimeLinePrintDocument
    ''' <summary>
    ''' Stays Nothing when the two-argument Show is used, and then the previous and next page
    ''' commands do nothing.
    ''' </summary>
    Dim Timeline As Janus.Windows.TimeLine.TimeLine
    Dim mOwnerForm As Windows.Forms.Form
    ''' <summary>
    ''' Backing value for ZoomMode; 0, 1 and 2 are the only values the setter acts on.
    ''' </summary>
    Private _ZoomMode As Integer

#Region "Toggle Zoom - Default one page and autozoom"

    ''' <summary>
    ''' Sets the page zoom level
    ''' 0 = actual size
    ''' 1 = auto-zoom one page
    ''' 2 = auto-zoom two pages
    ''' </summary>
    Friend Property ZoomMode() As Integer
        Get
            Return _ZoomMode
        End Get
        Set(ByVal value As Integer)
            ' The value is stored before the Select, so any other number is kept but changes
            ' neither commands nor preview.
            _ZoomMode = value

            ' Each case clears the check mark on the two other zoom commands so the three behave
            ' as a group; the chosen command's own mark is not set here.
            Select Case value
                Case 0
                    printPreviewCommands.Commands("cmdOnePage").Checked = Janus.Windows.UI.InheritableBoolean.False
                    printPreviewCommands.Commands("cmdTwoPages").Checked = Janus.Windows.UI.InheritableBoolean.False

                    PrintPreviewControl1.AutoZoom = False
                    ' Zoom is a scale factor, so 1 shows pages at 100 percent.
                    PrintPreviewControl1.Zoom = 1
                Case 1
                    printPreviewCommands.Commands("cmdZoom100").Checked = Janus.Windows.UI.InheritableBoolean.False
                    printPreviewCommands.Commands("cmdTwoPages").Checked = Janus.Windows.UI.InheritableBoolean.False

                    PrintPreviewControl1.AutoZoom = True
                    ' With one row and one column, auto zoom scales a single page to fill the
                    ' control.
                    PrintPreviewControl1.Rows = 1
                    PrintPreviewControl1.Columns = 1

                Case 2
                    printPreviewCommands.Commands("cmdZoom100").Checked = Janus.Windows.UI.InheritableBoolean.False
                    printPreviewCommands.Commands("cmdOnePage").Checked = Janus.Windows.UI.InheritableBoolean.False

                    PrintPreviewControl1.AutoZoom = True
                    PrintPreviewControl1.Rows = 1
                    ' One row by two columns places two pages side by side, both scaled by auto
                    ' zoom.
                    PrintPreviewControl1.Columns = 2
            End Select
        End Set

    End Property

#End Region

#Region "Show"
    ''' <summary>
    ''' Shows the form using the passed form owner
    ''' </summary>
    ''' <param name="printDocument">The document to display</param>
    ''' <param name="ownerForm">The form owner for this dialog</param>
    ''' <remarks></remarks>
    Overloads Sub Show(ByVal printDocument As Janus.Windows.TimeLine.TimeLinePrintDocument, ByVal ownerForm As Windows.Forms.Form)
        ' Any failure during setup is rethrown wrapped, with "PrintPreview:Show" as the message
        ' and the original as the inner exception.
        Try
            Me.Text = "Print Preview "
            mOwnerForm = ownerForm


            Dim comboFitToPage As Janus.Windows.EditControls.UIComboBox = printPreviewCommands.Commands("cmdFittoPage").GetUIComboBox

            comboFitToPage.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
            comboFitToPage.Items.Add("Columns fit to page")
            comboFitToPage.Items.Add("Columns actual size")
            comboFitToPage.Items.Add("Columns zoom to fit")
            ' The handler body is empty, so picking a combo item does not change the preview.
            AddHandler comboFitToPage.SelectedItemChanged, AddressOf comboFitToPage_SelectedItemChanged


            ' The name is read through the base PrintDocument type; if this fails the exception is
            ' swallowed and the name command keeps its prior value.
            Try
                Me.cmdDocumentName.ControlValue = CType(printDocument, System.Drawing.Printing.PrintDocument).DocumentName
            Catch ex As System.Exception
            End Try

            PrintPreviewControl1.Document = printDocument

            PrintPreviewControl1.Cursor = Images.GetEmbeddedCursor(Images.CursorNames.Zoom_In)
            ' Modal: Show returns only after the dialog closes, for example after a successful
            ' print.
            Me.ShowDialog(mOwnerForm)
        Catch ex As System.Exception
            Throw New Exception("PrintPreview:Show", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Besides showing the document, keeps the timeline and document for the page-step and refresh
    ''' commands, subscribes to name edits, and opens at actual size.
    ''' </summary>
    Overloads Sub Show(ByVal Timeline1 As Janus.Windows.TimeLine.TimeLine, ByVal ownerForm1 As Windows.Forms.Form, ByVal TimelinePrintDocument1 As Janus.Windows.TimeLine.TimeLinePrintDocument)
        Me.Text = "Print Preview "
        mOwnerForm = ownerForm1
        TimelinePrintDocument = TimelinePrintDocument1
        Me.Timeline = Timeline1


        Dim comboFitToPage As Janus.Windows.EditControls.UIComboBox = printPreviewCommands.Commands("cmdFittoPage").GetUIComboBox

        comboFitToPage.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        comboFitToPage.Items.Add("Columns fit to page")
        comboFitToPage.Items.Add("Columns actual size")
        comboFitToPage.Items.Add("Columns zoom to fit")
        Try
            Me.cmdDocumentName.ControlValue = CType(TimelinePrintDocument, System.Drawing.Printing.PrintDocument).DocumentName
        Catch ex As System.Exception

        End Try

        AddHandler comboFitToPage.SelectedItemChanged, AddressOf comboFitToPage_SelectedItemChanged
        ' Only this overload subscribes, so editing the name after the two-argument Show does not
        ' update the document.
        AddHandler cmdDocumentName.ControlValueChanged, AddressOf cmdDocumentName_ControlValueChanged

        PrintPreviewControl1.Document = TimelinePrintDocument
        PrintPreviewControl1.Cursor = Images.GetEmbeddedCursor(Images.CursorNames.Zoom_In)
        ' Starting at 100 percent with AutoZoom off matches the zoom-in cursor, so the first click
        ' on the preview switches to fitting one page.
        PrintPreviewControl1.AutoZoom = False
        PrintPreviewControl1.Zoom = 1


        Me.ShowDialog(mOwnerForm)


    End Sub

    ''' <summary>
    ''' The edited name is written to the document, which is then assigned again and the preview invalidated.
    ''' </summary>
    Private Sub cmdDocumentName_ControlValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        ' Reassigning the document and calling InvalidatePreview makes the control regenerate its
        ' pages with the new name.
        Dim doc As System.Drawing.Printing.PrintDocument
        doc = PrintPreviewControl1.Document
        ' Convert.ToString returns an empty string when the control value is Nothing.
        doc.DocumentName = Convert.ToString(Me.cmdDocumentName.ControlValue)
        PrintPreviewControl1.Document = doc
        PrintPreviewControl1.InvalidatePreview()
    End Sub

    Private Sub comboFitToPage_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

#End Region

    ''' <summary>
    ''' A click toggles the view: from auto zoom it returns to 100 percent with a zoom-in cursor;
    ''' otherwise it fits one page and shows a zoom-out cursor. The cursor shows what the next click
    ''' will do.
    ''' </summary>
    Private Sub PrintPreviewControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewControl1.Click
        If PrintPreviewControl1.AutoZoom Then
            PrintPreviewControl1.Cursor = Images.GetEmbeddedCursor(Images.CursorNames.Zoom_In)
            PrintPreviewControl1.AutoZoom = False
            PrintPreviewControl1.Zoom = 1
        Else
            PrintPreviewControl1.Cursor = Images.GetEmbeddedCursor(Images.CursorNames.Zoom_Out)
            PrintPreviewControl1.AutoZoom = True
            PrintPreviewControl1.Rows = 1
            PrintPreviewControl1.Columns = 1
        End If

    End Sub

    ''' <summary>
    ''' Dispatches on the clicked command's key; keys whose Case has no statements, such as save,
    ''' open, scale, margins, size, export and email, do nothing here.
    ''' </summary>
    Private Sub Ribbon1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.Ribbon.CommandEventArgs) Handles Ribbon1.CommandClick
        Select Case e.Command.Key
            Case rbnSave.Key
            Case rbnOpen.Key
            Case rbnPageSetup.Key
                Try
                    ' Shows the wait cursor while the page setup form is open, then redraws the
                    ' preview so changed settings appear.
                    Cursor = Windows.Forms.Cursors.WaitCursor
                    Using frm As New frmPageSetup()
                        frm.ShowDialog()
                    End Using
                    PrintPreviewControl1.InvalidatePreview()


                    Cursor = Windows.Forms.Cursors.Default
                Catch ex As Exception

                    Throw ex

                End Try
            Case rbnPrint.Key
                Try
                    ' The dialog opens with the document's printer settings and page range.
                    ' AllowSomePages lets the user choose From and To pages within the minimum and
                    ' maximum.
                    PrintDialog1.Document = PrintPreviewControl1.Document

                    PrintDialog1.PrinterSettings = PrintPreviewControl1.Document.PrinterSettings
                    PrintDialog1.PrinterSettings.FromPage = (CType(PrintPreviewControl1.Document, Janus.Windows.TimeLine.TimeLinePrintDocument)).PrinterSettings.FromPage

                    PrintDialog1.PrinterSettings.ToPage = (CType(PrintPreviewControl1.Document, Janus.Windows.TimeLine.TimeLinePrintDocument)).PrinterSettings.ToPage


                    PrintDialog1.PrinterSettings.MinimumPage = (CType(PrintPreviewControl1.Document, Janus.Windows.TimeLine.TimeLinePrintDocument)).PrinterSettings.MinimumPage

                    PrintDialog1.PrinterSettings.MaximumPage = (CType(PrintPreviewControl1.Document, Janus.Windows.TimeLine.TimeLinePrintDocument)).PrinterSettings.MaximumPage

                    PrintDialog1.AllowSomePages = True

                    PrintDialog1.AllowSelection = True


                    PrintDialog1.AllowPrintToFile = False
                    PrintDialog1.PrintToFile = False

                    PrintDialog1.ShowHelp = False
                    PrintDialog1.ShowNetwork = True

                    ' On OK, the chosen settings go back to the document, it prints, and the
                    ' preview closes; on Cancel the preview stays open.
                    Dim result As DialogResult = PrintDialog1.ShowDialog

                    If result = DialogResult.OK Then
                        PrintPreviewControl1.Document.PrinterSettings = PrintDialog1.PrinterSettings
                        PrintPreviewControl1.Document.Print()
                        Me.Close()
                    Else
                        'nothing
                    End If

                Catch ex As Exception
                    ' The literal "The RPC server is unavailable" is 29 characters long, so it
                    ' passes the length test. Only that exact message becomes a friendly warning;
                    ' any other exception is rethrown.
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
            Case rbnMargins.Key
            Case rbnOrientation.Key
                ' Flips the default orientation, for example portrait to landscape, then redraws
                ' all pages.
                PrintPreviewControl1.Document.DefaultPageSettings.Landscape = Not PrintPreviewControl1.Document.DefaultPageSettings.Landscape
                PrintPreviewControl1.InvalidatePreview()

            Case rbnSize.Key

            Case rbPreviousPage.Key
                ' Steps the stored timeline itself, then invalidates so the preview re-renders
                ' from the timeline's new position.
                If Timeline IsNot Nothing Then
                    Timeline.MovePrevious()
                    PrintPreviewControl1.InvalidatePreview()
                End If
            Case rbnNextPage.Key
                If Timeline IsNot Nothing Then
                    Timeline.MoveNext()
                    PrintPreviewControl1.InvalidatePreview()
                End If
            Case rbnZoom.Key
                Zoom()
            ' These zoom commands are matched by literal key strings; ZoomMode applies the
            ' matching preset.
            Case "cmdZoom100"
                ZoomMode = 0
            Case "cmdOnePage"
                ZoomMode = 1
            Case "cmdTwoPages"
                ZoomMode = 2

            Case rbnExportto.Key
            Case rbnEmail.Key
            Case rbnClose.Key
                Close()
            ' Re-reads the name from the stored TimelinePrintDocument; when that field is Nothing
            ' the exception is swallowed and only the preview is redrawn.
            Case "cmdRefresh"
                Try
                    Me.cmdDocumentName.ControlValue = CType(TimelinePrintDocument, System.Drawing.Printing.PrintDocument).DocumentName
                Catch ex As System.Exception

                End Try
                PrintPreviewControl1.InvalidatePreview()
        End Select
    End Sub


    ''' <summary>
    ''' Counts preview pages through reflection on PrintPreviewControl's non-public members.
    ''' CalculatePageInfo is invoked first so the pageInfo array is filled before its length is
    ''' read.
    ''' </summary>
    Private Function NumberOfPages() As Integer
        Dim p As Type = GetType(Windows.Forms.PrintPreviewControl)
        Dim m As Reflection.MethodInfo = p.GetMethod("CalculatePageInfo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        m.Invoke(PrintPreviewControl1, Nothing)

        Dim f As Reflection.FieldInfo = p.GetField("pageInfo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' Holds one PreviewPageInfo per generated page, so its length is the page count.
        Dim infoArray As Printing.PreviewPageInfo() = f.GetValue(PrintPreviewControl1)

        Return infoArray.Length
    End Function

    ''' <summary>
    ''' Runs the same toggle as clicking the preview; the ribbon zoom command calls it.
    ''' </summary>
    Private Sub Zoom()
        If PrintPreviewControl1.AutoZoom Then
            PrintPreviewControl1.Cursor = Images.GetEmbeddedCursor(Images.CursorNames.Zoom_In)
            PrintPreviewControl1.AutoZoom = False
            PrintPreviewControl1.Zoom = 1
        Else
            PrintPreviewControl1.Cursor = Images.GetEmbeddedCursor(Images.CursorNames.Zoom_Out)
            PrintPreviewControl1.AutoZoom = True
            PrintPreviewControl1.Rows = 1
            PrintPreviewControl1.Columns = 1
        End If
    End Sub


End Class
