' Part of a user control that wraps a rich text box with a command bar, context menu, printing,
' spell checking and link handling. Most commands reach one dispatcher,
' jcbFormatting_CommandClick, which picks an action by command key; the context menu forwards to
' it, and some menu items have their own direct click handlers. Printing shares the field
' m_nFirstCharOnPage across three print events: BeginPrint resets it, each PrintPage advances it,
' and EndPrint releases the formatting state. Spell checking sends the whole document through Word
' using the clipboard, then loads the corrected RTF back.
Imports System.IO
Imports Word = Microsoft.Office.Interop.Word
Imports Janus.Windows.UI.CommandBars
Imports Gallanex.Common.Utilities

Partial Public Class usrRTFEditor
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Central command dispatcher, matched on e.Command.Key. Some cases compare against other
    ''' commands' keys and others against literal key strings. VB Select Case does not fall through,
    ''' so a key whose case has no body, such as FontSize or FontName, does nothing. Any exception
    ''' from any case is caught and logged below rather than passed to the command bar.
    ''' </summary>
    Private Sub jcbFormatting_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles jcbFormatting.CommandClick
        Try
            Select Case e.Command.Key


                Case mnuFindInsert.Key
                    ' Find searches the whole text and selects the first match of the placeholder,
                    ' so the next typing or insert replaces it. The returned index is not used.
                    RichTextBox1.Find("<<INSERT>>")
                Case mnuInsert_Document.Key
                    Dim sPath As String = String.Empty
                    Dim verFile = New OpenFileDialog()
                    verFile.DefaultExt = "rtf"
                    verFile.InitialDirectory = InsertDocumentPath
                    verFile.Filter = "Rich Text Documents|*.RTF|All Files| *.*"
                    verFile.Title = "insert document"
                    If verFile.ShowDialog(Me) = DialogResult.OK Then
                        ' The whole file is read as text and assigned to SelectedRtf, so it
                        ' replaces the current selection, or goes in at the caret if nothing is
                        ' selected.
                        Dim filestream As New StreamReader(verFile.FileName)
                        Try
                            RichTextBox1.SelectedRtf = filestream.ReadToEnd()
                        Finally
                            filestream.Close()
                            filestream = Nothing
                        End Try
                    End If
                Case mnuInset_ShortDate.Key
                    ' Assigning SelectedText replaces any selection with the date. Focus is
                    ' restored because the command bar click took it.
                    RichTextBox1.SelectedText = Now().ToShortDateString
                    RichTextBox1.Focus()
                Case mnuInset_ShortdateTime.Key
                    RichTextBox1.SelectedText = Now().ToShortDateString & " " & Now().ToShortTimeString
                    RichTextBox1.Focus()
                Case mnuInset_Longdate.Key
                    RichTextBox1.SelectedText = Now().ToLongDateString
                    RichTextBox1.Focus()
                Case mnuInset_LongdateTime.Key
                    RichTextBox1.SelectedText = Now().ToLongDateString & " " & Now().ToShortTimeString
                    RichTextBox1.Focus()
                Case mnuInset_dateTime.Key
                    Dim sUser As String = String.Empty
                    Try
                        ' Casts the control itself to another type to reach the current user's
                        ' full name. If the cast or any step of the lookup throws, the exception
                        ' is swallowed and sUser stays empty, so only the date and time are
                        ' inserted.
                        sUser = CType(CObj(Me), CustomControls.RichTextBoxGallanex).HostFramework.Contacts.GetMyRecord.FullName & " "
                    Catch ex As Exception

                    End Try

                    RichTextBox1.SelectedText = Now().ToShortDateString & " " & Now().ToShortTimeString & " " & sUser
                    RichTextBox1.Focus()
                Case Me.Spell1.Key
                    Me.SpellCheck()
                Case "Print"
                    ' Margins are in hundredths of an inch, so 25 is a quarter inch and 50 is half
                    ' an inch. Setting them here makes them the starting values shown in the page
                    ' setup dialog.
                    PageSetupDialog1.PageSettings.Margins.Top = 25
                    PageSetupDialog1.PageSettings.Margins.Left = 25
                    PageSetupDialog1.PageSettings.Margins.Right = 50
                    PageSetupDialog1.PageSettings.Margins.Bottom = 50
                    ' Printing starts only after both the page setup dialog and the preview dialog
                    ' return OK. The preview itself drives the same PrintPage handler.
                    If PageSetupDialog1.ShowDialog() = DialogResult.OK Then
                        If PrintPreviewDialog1.ShowDialog() = DialogResult.OK Then
                            PrintDocument1.Print()
                        End If
                    End If

                Case "Page Setup"
                    PageSetupDialog1.ShowDialog()
                Case "Print Preview"
                    If PrintPreviewDialog1.ShowDialog() = DialogResult.OK Then
                        PrintDocument1.Print()
                    End If

                Case "Find"

                    ' The find form is shown modeless and is given a reference to this editor's
                    ' box, so searches act on the live document.
                    Dim frmFind As New frmRTFFind
                    frmFind.RichTextBox = Me.RichTextBox1

                    frmFind.Show()

                Case "Undo"
                    RichTextBox1.Undo()
                    ' After each undo, the command is enabled only while more undo steps remain,
                    ' so the button greys out once the history is used up.
                    e.Command.IsEnabled = RichTextBox1.CanUndo

                Case "Redo"
                    RichTextBox1.Redo()
                    e.Command.IsEnabled = RichTextBox1.CanRedo

                Case "Cut"

                    RichTextBox1.Cut()

                Case "Copy"

                    RichTextBox1.Copy()

                Case "Paste"

                    RichTextBox1.Paste()

                Case "Clear"

                    RichTextBox1.Clear()

                Case "SelectAll"

                    RichTextBox1.SelectAll()

                Case "FontColor"

                    ' The colour picked in the command bar's own control is applied to the
                    ' selection.
                    RichTextBox1.SelectionColor = e.Command.ControlValue

                Case "FontSize"

                Case "FontName"
                Case "Font"

                    Dim FontDlg1 As New FontDialog()

                    FontDlg1.Font = RichTextBox1.SelectionFont

                    If FontDlg1.ShowDialog() = DialogResult.OK Then
                        RichTextBox1.SelectionFont = FontDlg1.Font
                    End If
                Case "FontBold"
                    ' SelectionFont is Nothing when the selection spans more than one font. In
                    ' that case the selection gets whatever CreateFont returns, and the style bit
                    ' is not adjusted.
                    If RichTextBox1.SelectionFont Is Nothing Then
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim f As Font = RichTextBox1.SelectionFont
                        Dim fStyle As FontStyle = f.Style
                        ' A checked command ORs the bold bit in. An unchecked one XORs it, which
                        ' clears it if it was set; for example Bold|Italic Xor Bold gives Italic.
                        ' A new Font is built because a Font's style cannot be changed in place.
                        If e.Command.IsChecked Then
                            fStyle = fStyle Or FontStyle.Bold
                        Else
                            fStyle = fStyle Xor FontStyle.Bold
                        End If
                        RichTextBox1.SelectionFont = New Font(f.FontFamily, f.Size, fStyle)
                    End If
                Case "FontItalic"
                    If RichTextBox1.SelectionFont Is Nothing Then
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim f As Font = RichTextBox1.SelectionFont
                        Dim fStyle As FontStyle = f.Style
                        If e.Command.IsChecked Then
                            fStyle = fStyle Or FontStyle.Italic
                        Else
                            fStyle = fStyle Xor FontStyle.Italic
                        End If
                        RichTextBox1.SelectionFont = New Font(f.FontFamily, f.Size, fStyle)
                    End If

                Case "FontUnderline"

                    If RichTextBox1.SelectionFont Is Nothing Then
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim f As Font = RichTextBox1.SelectionFont
                        Dim fStyle As FontStyle = f.Style
                        If e.Command.IsChecked Then
                            fStyle = fStyle Or FontStyle.Underline
                        Else
                            fStyle = fStyle Xor FontStyle.Underline
                        End If
                        RichTextBox1.SelectionFont = New Font(f.FontFamily, f.Size, fStyle)
                    End If
                Case "FontStrikeThru"

                    If RichTextBox1.SelectionFont Is Nothing Then
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim f As Font = RichTextBox1.SelectionFont
                        Dim fStyle As FontStyle = f.Style
                        If e.Command.IsChecked Then
                            fStyle = fStyle Or FontStyle.Strikeout
                        Else
                            fStyle = fStyle Xor FontStyle.Strikeout
                        End If
                        RichTextBox1.SelectionFont = New Font(f.FontFamily, f.Size, fStyle)
                    End If

                Case "AlignLeft"

                    RichTextBox1.SelectionAlignment = HorizontalAlignment.Left
                    ' Selecting one alignment unchecks the other two alignment commands, so they
                    ' do not stay checked alongside the new one.
                    UiCommandManager1.Commands("AlignRight").IsChecked = False
                    UiCommandManager1.Commands("AlignCenter").IsChecked = False

                Case "AlignCenter"

                    RichTextBox1.SelectionAlignment = HorizontalAlignment.Center
                    UiCommandManager1.Commands("AlignRight").IsChecked = False
                    UiCommandManager1.Commands("AlignLeft").IsChecked = False

                Case "AlignRight"

                    RichTextBox1.SelectionAlignment = HorizontalAlignment.Right
                    UiCommandManager1.Commands("AlignLeft").IsChecked = False
                    UiCommandManager1.Commands("AlignCenter").IsChecked = False

                Case "Bullets"

                    ' Bullets follow the command's checked state rather than toggling, so the
                    ' button state and the paragraph format stay matched.
                    RichTextBox1.SelectionBullet = e.Command.IsChecked

                Case "FormattingBar"

                    ' Toggles the visibility of the whole top rebar that holds the formatting bar.
                    TopRebar1.Visible = Not TopRebar1.Visible
            End Select
        Catch SendError As Exception
            LogError.Write(SendError, "jcbFormatting_CommandClick")
        End Try

    End Sub
    ''' <summary>
    ''' Handles the context menu's CommandClick and forwards it, so context menu items share the
    ''' dispatcher's key matching and error logging.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiContextMenu1.CommandClick

        jcbFormatting_CommandClick(sender, e)

    End Sub
    ''' <summary>
    ''' Cut1 and Cut2 each run this directly. The same action is also in the dispatcher's "Cut"
    ''' case.
    ''' </summary>
    Private Sub Cut_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Cut1.Click, Cut2.Click

        RichTextBox1.Cut()

    End Sub
    Private Sub Copy_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Copy1.Click, Copy2.Click

        RichTextBox1.Copy()

    End Sub

    Private Sub Paste1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Paste1.Click, Paste2.Click

        RichTextBox1.Paste()

    End Sub

    ''' <summary>
    ''' Pastes the clipboard as UnicodeText only, so the incoming text takes on the formatting at
    ''' the caret instead of bringing its own. This method has no Handles clause.
    ''' </summary>
    Private Sub PasteUnformatted1_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)

        Const TextDataFormat As String = "UnicodeText"

        Dim CustomFormat As DataFormats.Format = DataFormats.GetFormat(TextDataFormat)
        RichTextBox1.Paste(CustomFormat)

    End Sub

    Private Sub Clear1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Clear1.Click
        RichTextBox1.Clear()
    End Sub

    Private Sub SelectAll1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles SelectAll1.Click

        RichTextBox1.SelectAll()

    End Sub

    Private Sub Undo1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Undo1.Click, Undo2.Click

        RichTextBox1.Undo()

    End Sub

    Private Sub Redo1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Redo1.Click, Redo2.Click

        RichTextBox1.Redo()

    End Sub

    Private Sub Font1_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Font1.Click


        Dim FontDlg1 As New FontDialog()

        FontDlg1.Font = RichTextBox1.SelectionFont

        If FontDlg1.ShowDialog() = DialogResult.OK Then
            RichTextBox1.SelectionFont = FontDlg1.Font
        End If

    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint

        ' Each print job, and each preview, must start from the first character, because PrintPage
        ' continues from wherever the last pass stopped.
        m_nFirstCharOnPage = 0

    End Sub
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Try
            ' Draws the margin bounds in blue on every page before the text is laid out.
            e.Graphics.DrawRectangle(Pens.Blue, e.MarginBounds)

            'Start printing the Text in rtbDocument control
            'This won't print the text that can't fit on this page.
            'But, it will give us the count of characters that will fit on this page.
            m_nFirstCharOnPage = RichTextBox1.FormatRange(False, e, m_nFirstCharOnPage, RichTextBox1.TextLength)
            ' FormatRange returns the index after the last character that fit. For example, with
            ' 5000 characters and 1800 fitting on page one, 1800 < 5000 sets HasMorePages, and the
            ' next page starts at 1800.
            If m_nFirstCharOnPage < RichTextBox1.TextLength Then
                e.HasMorePages = True 'Check whether to keep on printing pages unless all the text in rtbDocument has been printed.
            Else
                e.HasMorePages = False
            End If
        Catch SendError As Exception
            LogError.Write(SendError, "PrintDocument1_PrintPage")
        End Try

    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        'Reset the values
        Try
            ' Runs after the last page to release whatever FormatRange set up. Its failure is
            ' logged instead of breaking the end of the print job.
            RichTextBox1.FormatRangeDone()
        Catch SendError As Exception
            LogError.Write(SendError, "PrintDocument1_EndPrint")
        End Try

    End Sub

    ''' <summary>
    ''' Opens a new Word document, pastes this editor's RTF into it through the clipboard, and runs
    ''' Word's spell check. It then copies the result back through the clipboard and replaces this
    ''' editor's RTF with it. The user's clipboard contents are overwritten along the way.
    ''' </summary>
    Private Sub SpellCheck()
        Dim MyWord As Word.ApplicationClass = Nothing
        Try

            MyWord = New Word.ApplicationClass
            MyWord.Visible = True

            Dim wordDoc As Word.Document = MyWord.Documents.Add
            MyWord.WindowState = Word.WdWindowState.wdWindowStateNormal
            ' The window is visible, so the spelling dialog can be used, but it is moved far above
            ' the screen so the document window itself stays out of view.
            MyWord.Top = -3000

            Dim MyRange As Word.Range = wordDoc.Range

            Clipboard.SetText(RichTextBox1.Rtf, System.Windows.Forms.TextDataFormat.Rtf)
            wordDoc.Content.PasteAndFormat(Word.WdRecoveryType.wdPasteDefault)

            wordDoc.Activate()

            Try
                ' Tries to bring the Word window forward by its title. If no window has that
                ' title, the error is ignored and the check still runs.
                AppActivate("Document1 - Microsoft Word")
            Catch ex As Exception
            End Try
            wordDoc.CheckSpelling()

            wordDoc.Content.Copy()
            Dim iData As IDataObject = Clipboard.GetDataObject()
            ' The text format is checked first, but the RTF format is what gets loaded, so the
            ' editor keeps Word's formatting of the corrected text.
            If iData.GetDataPresent(DataFormats.Text) Then
                RichTextBox1.Text = String.Empty
                RichTextBox1.Rtf = CType(iData.GetData(DataFormats.Rtf), String)
            End If
            wordDoc.Close(False)

            MyWord.Quit()
            ' Clearing MyWord after a normal Quit stops the Finally block from quitting a second
            ' time. The Finally quit only runs when an exception stopped this path early.
            MyWord = Nothing
            System.Windows.Forms.Application.DoEvents()

            If Not DesignMode Then
                ' Listeners are told the document may have changed, since the spell check replaced
                ' the whole RTF. The event is skipped in the designer.
                RaiseEvent IsDirtyChanged(Me, New System.EventArgs)
            End If

            MessageBox.Show("The spelling check is complete.", _
                    "Word Spell Checker", MessageBoxButtons.OK, MessageBoxIcon.Information)

            RichTextBox1.Focus()

        Catch se As System.Runtime.InteropServices.COMException
            ' A COM failure at any step, including creating the Word application, is reported as
            ' Word not being installed.
            MessageBox.Show("Microsoft Word must be installed for Spell/Grammar Check to run.", _
                "Spell Checker")
        Catch Ex As Exception
            LogError.Write(Ex, "SpellOrGrammarCheck")
        Finally
            If MyWord IsNot Nothing Then
                Try
                    MyWord.Quit(False)
                Catch qe As Exception
                End Try
            End If
        End Try
    End Sub

    Private Sub RichTextBox1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles RichTextBox1.LinkClicked
        Dim linkUri As Uri = Nothing
        If Not Uri.TryCreate(e.LinkText, UriKind.Absolute, linkUri) Then
            If Not Uri.TryCreate(Uri.UriSchemeHttp & Uri.SchemeDelimiter & e.LinkText, UriKind.Absolute, linkUri) Then
                Return
            End If
        End If
        ' Only http, https, mailto and ftp URIs are passed to the shell. Other schemes, such as
        ' file, are not launched.
        If linkUri.Scheme = Uri.UriSchemeHttp OrElse linkUri.Scheme = Uri.UriSchemeHttps _
            OrElse linkUri.Scheme = Uri.UriSchemeMailto OrElse linkUri.Scheme = Uri.UriSchemeFtp Then
            Diagnostics.Process.Start(linkUri.AbsoluteUri)
        End If
    End Sub

    Private Sub jcbFormatting_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The handler is detached while the font is set, so the assignment does not raise
            ' FontChanged back into this method. This keeps the bar at a fixed 9.75 point face
            ' whatever font it is given.
            RemoveHandler jcbFormatting.FontChanged, AddressOf jcbFormatting_FontChanged
            jcbFormatting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            AddHandler jcbFormatting.FontChanged, AddressOf jcbFormatting_FontChanged
        Catch ex As Exception

        End Try
    End Sub

    Private Sub usrRTFEditor_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
        Try
            ' The sender is cast to another type to copy its font onto the inner box. If the cast
            ' fails, the exception is swallowed and the box keeps its font.
            RichTextBox1.Font = CType(sender, CustomControls.RichTextBoxGallanex).Font
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RichTextBox1_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.FontChanged

    End Sub

End Class
