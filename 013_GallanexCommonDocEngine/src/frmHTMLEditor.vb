' Hosts an HTML editing control in a form that edits one HTML document on disk, lets the user
' insert contact-field merge links, previews those links filled with one contact's values, and
' writes the content out as a mail message. The constructor stores the host objects, document
' path, contact and preferences, trims the control's built-in toolbar, loads the file, adds table
' and cell buttons, and fills the field list; Load then attaches the selection and keystroke
' handlers. New, open, save and closing all go through SaveDocument and the same "Save Changes?"
' prompt, which depends on the control's dirty flag. DocumentNameAndPath is the shared state:
' LoadHTMLFile and a successful save-as replace it, and SaveDocument writes straight to it when
' the file exists. A merge link is an anchor whose data-merge attribute holds a field display
' name; the preview resolves these on a cloned document.
Imports System.IO
Imports Zoople
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

Public Class frmHTMLEditor

    ''' <summary>
    ''' Set to htmlEditControl1 in the constructor, so oEdit and htmlEditControl1 refer to the same
    ''' control and are used interchangeably below.
    ''' </summary>
    Dim oEdit As HTMLEditControl
    ''' <summary>
    ''' Created in the constructor. HtmlEditControl1_UserInteraction enables each button only while
    ''' the current element has an enclosing TABLE or TD.
    ''' </summary>
    Dim btnTableProperties As ToolStripItem
    Dim btnCellProperties As ToolStripItem

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Path of the file being edited. SaveDocument overwrites it without asking when it exists and
    ''' shows a save dialog otherwise.
    ''' </summary>
    Private DocumentNameAndPath As String
    ''' <summary>
    ''' Contact whose field values replace the merge links in btnPreview_Click.
    ''' </summary>
    Private cContact As Act.Framework.Contacts.Contact
    Private sTableName As String
    ''' <summary>
    ''' Supplies the format strings the preview uses per field type. When a key is empty, the
    ''' preview writes a default value back into it.
    ''' </summary>
    Private Preferences As PreferencesDataSet

    ''' <summary>
    ''' Order matters here: oEdit must be assigned before any handler uses it, and the file is
    ''' loaded before the custom buttons are added and spelling is checked. LoadHTMLFile has no Try,
    ''' so an unreadable path makes the constructor throw.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal DocumentNameAndPath As String, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sTableName As String, ByVal Preferences As PreferencesDataSet)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.DocumentNameAndPath = DocumentNameAndPath
        Me.cContact = cContact
        Me.sTableName = sTableName
        Me.Preferences = Preferences

        oEdit = htmlEditControl1
        ' The field list panel starts hidden. InsertFieldsToolStripMenuItem_Click and
        ' tsInsertFields_Click toggle it.
        SplitContainer1.Panel1Collapsed = True


        ' Each name must match an item in the control's ToolStripItems collection. An unknown name
        ' makes the string indexer return Nothing, and HideToolbar then throws.
        HideToolbar("tsbShowCode")
        HideToolbar("tsbElementProperties")

        HideToolbar("tsbPrint")
        HideToolbar("tsbPrintPreview")
        HideToolbar("ToolStripSeparator2")

        HideToolbar("tsbUndo")
        HideToolbar("tsbRedo")
        HideToolbar("ToolStripSeparator1")
        HideToolbar("tsbCut")
        HideToolbar("tsbCopy")
        HideToolbar("tsbPaste")
        HideToolbar("ToolStripSeparator8")
        HideToolbar("tsbBold")
        HideToolbar("tsbItalic")
        HideToolbar("tsbUnderline")
        HideToolbar("tsbStrikeout")
        HideToolbar("tsbSuperscript")
        HideToolbar("tsbSubscript")
        HideToolbar("tsbPaste")
        HideToolbar("tsbPaste")
        HideToolbar("tsbPaste")
        HideToolbar("tsbAlignLeft")
        HideToolbar("tsbAlignCentre")
        HideToolbar("tsbAlignRight")
        HideToolbar("tsbAlignJustify")
        HideToolbar("ToolStripSeparator5")

        htmlEditControl1.LicenceActivationKey = "YOUR-LICENCE-ACTIVATION-KEY"
        htmlEditControl1.LicenceKey = "YOUR-LICENCE-KEY"

        LoadHTMLFile(Me.DocumentNameAndPath)

        htmlEditControl1.EnableInlineSpelling = True
        ' ToolStripItemCollection.Add(String) creates a text item. It starts disabled because the
        ' caret is not yet known to be inside a table.
        btnTableProperties = htmlEditControl1.ToolStripItems.Add("Edit Table")
        btnTableProperties.Padding = New Padding(2)

        btnTableProperties.DisplayStyle = ToolStripItemDisplayStyle.Text
        btnTableProperties.ImageScaling = ToolStripItemImageScaling.SizeToFit

        btnTableProperties.Enabled = False
        AddHandler btnTableProperties.Click, AddressOf btnTableProperties_Click

        btnCellProperties = htmlEditControl1.ToolStripItems.Add("Edit Cell")
        btnCellProperties.Padding = New Padding(2)

        btnCellProperties.DisplayStyle = ToolStripItemDisplayStyle.Text
        btnCellProperties.ImageScaling = ToolStripItemImageScaling.SizeToFit

        btnCellProperties.Enabled = False
        AddHandler btnCellProperties.Click, AddressOf btnCellProperties_Click


        htmlEditControl1.SpellCheckDocument(False)
        PopulateFields()

    End Sub

    ''' <summary>
    ''' Each display name added here is what InsertField writes into data-merge and what the preview
    ''' looks up again. Every descriptor is cast with DirectCast to the contact descriptor type; a
    ''' failed cast is logged and leaves the list holding only the names added before it.
    ''' </summary>
    Private Sub PopulateFields()
        Try
            lstFields.Items.Clear()
            Dim fields As Act.Framework.ComponentModel.DBFieldDescriptor() = DirectCast(HostFramework.Contacts, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors()

            For iCount As Integer = 0 To fields.Length - 1
                Dim field As Act.Framework.Contacts.ContactFieldDescriptor = DirectCast(fields(iCount), Act.Framework.Contacts.ContactFieldDescriptor)
                lstFields.Items.Add(DirectCast(field, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName)
            Next
            ' Setting Sorted after the items are added sorts the names already in the list
            ' alphabetically.
            lstFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "populateUI")
        End Try
    End Sub

    ''' <summary>
    ''' Hides rather than removes, so the item keeps its place in the collection.
    ''' </summary>
    Private Sub HideToolbar(ByVal tbName As String)
        htmlEditControl1.ToolStripItems(tbName).Visible = False
    End Sub

    ''' <summary>
    ''' Both handlers are attached with AddHandler instead of Handles because they belong to the
    ''' control's own events.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler oEdit.CurrentSelectionInfoUpdated, AddressOf Editor_CurrentSelectionInfoUpdated

        AddHandler oEdit.CancellableUserInteraction, AddressOf OEdit_CancellableUserInteraction
    End Sub

    ''' <summary>
    ''' The button is enabled only when FindTDElement finds a cell, so element is expected to be
    ''' non-null here. The cell's inline style is parsed, its four border and background properties
    ''' are shown in the dialog, and on confirm all four are set from the dialog whether or not the
    ''' user changed them.
    ''' </summary>
    Private Sub btnCellProperties_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim element As HtmlElement = FindTDElement(htmlEditControl1.CurrentWindowsFormsElement)
        Dim frm As New frmHtmlCellPoperties
        Dim props As New Dictionary(Of String, String)

        Dim cssParser As New InlineCssParser(element.Style)
        If cssParser.HasName("background-color") Then frm.txtCellBackgroundColor.Text = cssParser.GetValue("background-color")
        If cssParser.HasName("border-color") Then frm.txtCellBorderColor.Text = cssParser.GetValue("border-color")
        If cssParser.HasName("border-width") Then frm.cboCellBorderWidth.SelectedItem = cssParser.GetValue("border-width")
        If cssParser.HasName("border-style") Then frm.cboCellBorderStyle.SelectedItem = cssParser.GetValue("border-style")

        ' Modal. The dialog's Cancelled flag is read only after it returns.
        frm.ShowDialog(Me)
        If Not frm.Cancelled Then
            'Apply the changes
            cssParser.SetValue("background-color", frm.txtCellBackgroundColor.Text)
            cssParser.SetValue("border-color", frm.txtCellBorderColor.Text)
            cssParser.SetValue("border-width", CStr(frm.cboCellBorderWidth.SelectedItem))
            cssParser.SetValue("border-style", CStr(frm.cboCellBorderStyle.SelectedItem))
            element.Style = cssParser.InlineCss
        End If

        frm.Close()
    End Sub

    ''' <summary>
    ''' One dialog serves two cases. If the caret is inside a table, that table's size and style are
    ''' read and edited. If it is not, the dialog runs in Adding mode and a new table is built at
    ''' the cursor.
    ''' </summary>
    Private Sub btnTableProperties_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim element As HtmlElement = FindTableElement(htmlEditControl1.CurrentWindowsFormsElement)
        Dim frm As New frmHtmlTableProperties
        Dim props As New Dictionary(Of String, String)

        frm.Adding = element Is Nothing
        Dim cssParser As InlineCssParser
        If Not frm.Adding Then
            'Read the properties
            Try
                ' GetElementsByTagName searches all descendants, so rows of nested tables are
                ' counted too. For a table with 3 rows whose first row has 4 cells, the boxes show
                ' "3" and "4". A table with no TR makes index (0) throw, which shows the message
                ' and leaves before the dialog opens.
                frm.txtRows.Text = CStr(element.GetElementsByTagName("TR").Count)
                frm.txtColumns.Text = CStr(element.GetElementsByTagName("TR")(0).GetElementsByTagName("TD").Count)
            Catch
                MsgBox("Table element has no rows or first row has no coloumns.")
                Exit Sub
            End Try


            cssParser = New InlineCssParser(element.Style)
            If cssParser.HasName("background-color") Then frm.txtBackgroundColor.Text = cssParser.GetValue("background-color")
            If cssParser.HasName("border-color") Then frm.txtBorderColor.Text = cssParser.GetValue("border-color")
            If cssParser.HasName("border-width") Then frm.cboBorderWidth.SelectedItem = cssParser.GetValue("border-width")
            If cssParser.HasName("border-style") Then frm.cboBorderStyle.SelectedItem = cssParser.GetValue("border-style")
        Else
            ' A new table starts from an empty style string.
            cssParser = New InlineCssParser(Nothing)
        End If

        frm.ShowDialog(Me)
        If Not frm.Cancelled Then
            'Apply the changes
            cssParser.SetValue("background-color", frm.txtBackgroundColor.Text)
            cssParser.SetValue("border-color", frm.txtBorderColor.Text)
            cssParser.SetValue("border-width", CStr(frm.cboBorderWidth.SelectedItem))
            cssParser.SetValue("border-style", CStr(frm.cboBorderStyle.SelectedItem))
            ' Rows and columns come from Val, which gives 0 for non-numeric text, so the loops
            ' then add nothing. CInt rounds, so "2.6" gives 3. For rows "2" and columns "3", one
            ' TBODY gets 2 TR elements with 3 TD each.
            If element Is Nothing Then
                element = htmlEditControl1.InsertHTMLElement("table")
                Dim tbody As HtmlElement = element.AppendChild(oEdit.Document.CreateElement("TBODY"))
                For r As Integer = 1 To CInt(Val(frm.txtRows.Text))
                    Dim newRow As HtmlElement = tbody.AppendChild(oEdit.Document.CreateElement("TR"))
                    For c As Integer = 1 To CInt(Val(frm.txtColumns.Text))
                        newRow.AppendChild(oEdit.Document.CreateElement("TD"))
                    Next
                Next
            End If
            element.Style = cssParser.InlineCss
            ' cellCssParser starts from an empty string, so each cell's whole style attribute is
            ' replaced by these four properties. Because TR and TD are searched among all
            ' descendants, cells of nested tables are restyled too.
            If frm.chkApplyCellProperties.Checked Then
                Dim cellCssParser As New InlineCssParser("")
                cellCssParser.SetValue("background-color", frm.txtCellBackgroundColor.Text)
                cellCssParser.SetValue("border-color", frm.txtCellBorderColor.Text)
                cellCssParser.SetValue("border-width", CStr(frm.cboCellBorderWidth.SelectedItem))
                cellCssParser.SetValue("border-style", CStr(frm.cboCellBorderStyle.SelectedItem))
                For Each row As HtmlElement In element.GetElementsByTagName("TR")
                    For Each cell As HtmlElement In row.GetElementsByTagName("TD")
                        cell.Style = cellCssParser.InlineCss
                    Next
                Next

            End If
        End If
        frm.Close()
    End Sub

    ''' <summary>
    ''' Runs on each user interaction and recomputes both buttons by walking up from the current
    ''' element.
    ''' </summary>
    Private Sub HtmlEditControl1_UserInteraction(ByVal sender As System.Object, ByVal e As Zoople.UserInteractionEventsArgs) Handles htmlEditControl1.UserInteraction
        btnTableProperties.Enabled = (FindTableElement(htmlEditControl1.CurrentWindowsFormsElement) IsNot Nothing)
        btnCellProperties.Enabled = (FindTDElement(htmlEditControl1.CurrentWindowsFormsElement) IsNot Nothing)
    End Sub

    ''' <summary>
    ''' Recurses through Parent until it reaches a TABLE, hits the HTML root, or runs out of
    ''' parents. It returns the innermost enclosing table. For a caret in a TD, it steps TD, TR,
    ''' TBODY and returns the TABLE on the fourth call. Recursion depth equals nesting depth.
    ''' </summary>
    Private Function FindTableElement(ByVal element As HtmlElement) As HtmlElement
        If element Is Nothing Then
            Return Nothing
        ElseIf (element.TagName.ToLowerInvariant = "html") Then
            Return Nothing
        ElseIf (element.TagName.ToLower = "table") Then
            Return element
        Else
            Return FindTableElement(element.Parent)
        End If
    End Function
    ''' <summary>
    ''' Same walk as FindTableElement but matches TD only, so a TH header cell returns Nothing and
    ''' leaves the cell button disabled.
    ''' </summary>
    Private Function FindTDElement(ByVal element As HtmlElement) As HtmlElement
        If element Is Nothing Then
            Return Nothing
        ElseIf (element.TagName.ToLowerInvariant = "html") Then
            Return Nothing
        ElseIf (element.TagName.ToLower = "td") Then
            Return element
        Else
            Return FindTDElement(element.Parent)
        End If
    End Function

    ''' <summary>
    ''' Only keydown events are inspected. Setting e.Cancel stops the control's own handling of
    ''' Ctrl+S, Ctrl+O and Ctrl+N so this form's save, open and new logic runs instead. Shift and
    ''' Alt are not checked, so Ctrl+Shift+S also saves.
    ''' </summary>
    Private Sub OEdit_CancellableUserInteraction(ByVal sender As Object, ByVal e As Zoople.CancellableUserInteractionEventsArgs)
        If e.InteractionType = "onkeydown" Then
            'Replace Shortcuts
            If e.Keys.Keycode = Keys.S AndAlso e.Keys.Control Then
                e.Cancel = True
                SaveDocument()
            ElseIf e.Keys.Keycode = Keys.O AndAlso e.Keys.Control Then
                e.Cancel = True
                ' Goes through the Open button, so the "Save Changes?" prompt applies here too.
                openToolStripButton_Click(Me, Nothing)
            ElseIf e.Keys.Keycode = Keys.N AndAlso e.Keys.Control Then
                e.Cancel = True
                newToolStripButton_Click(Me, Nothing)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Keeps the clipboard and undo items and the bold, italic and underline check states in step
    ''' with the control's report on the current selection.
    ''' </summary>
    Private Sub Editor_CurrentSelectionInfoUpdated(ByVal sender As Object, ByVal e As Zoople.SelectionInfoUpdatedEventArgs)
        copyToolStripButton.Enabled = e.SelectionStatus.CanCopy
        cutToolStripButton.Enabled = e.SelectionStatus.CanCut
        pasteToolStripButton.Enabled = e.SelectionStatus.CanPaste
        copyToolStripMenuItem.Enabled = e.SelectionStatus.CanCopy
        cutToolStripMenuItem.Enabled = e.SelectionStatus.CanCut
        pasteToolStripMenuItem.Enabled = e.SelectionStatus.CanPaste
        undoToolStripMenuItem.Enabled = e.SelectionStatus.CanUndo
        redoToolStripMenuItem.Enabled = e.SelectionStatus.CanRedo

        BoldtoolStripButton.Checked = e.SelectionStatus.IsBold
        UnderlinetoolStripButton.Checked = e.SelectionStatus.IsUnderline
        ItalictoolStripButton.Checked = e.SelectionStatus.IsItalic

    End Sub

    Private Sub cutToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cutToolStripButton.Click
        oEdit.cut_document()
    End Sub

    Private Sub copyToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copyToolStripButton.Click
        oEdit.copy_document()
    End Sub

    Private Sub pasteToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pasteToolStripButton.Click
        oEdit.paste_document()
    End Sub

    Private Sub printToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        oEdit.print_Document(False)
    End Sub

    Private Sub newToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles newToolStripButton.Click
        NewDocument()
    End Sub
    ''' <summary>
    ''' Yes saves first and stops if the save fails or its dialog is cancelled. No discards the
    ''' changes, and Cancel stops. DocumentNameAndPath is left as it was, so a later save of the new
    ''' content goes to the last loaded file when that file still exists.
    ''' </summary>
    Private Sub NewDocument()
        If oEdit.IsDirty Then
            Dim res As DialogResult = MessageBox.Show("Save Changes?", "Editor", MessageBoxButtons.YesNoCancel)
            Select Case res
                Case Windows.Forms.DialogResult.Yes
                    If Not SaveDocument() Then Exit Sub
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
        End If
        oEdit.DocumentHTML = ""
    End Sub

    Private Sub undoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles undoToolStripMenuItem.Click
        oEdit.undo_document()
    End Sub

    Private Sub redoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles redoToolStripMenuItem.Click
        oEdit.redo_document()
    End Sub

    ''' <summary>
    ''' Uses the same save prompt as NewDocument before the open dialog appears.
    ''' </summary>
    Private Sub openToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles openToolStripButton.Click
        If oEdit.IsDirty Then
            Dim res As DialogResult = MessageBox.Show("Save Changes?", "Editor", MessageBoxButtons.YesNoCancel)
            Select Case res
                Case Windows.Forms.DialogResult.Yes
                    If Not SaveDocument() Then Exit Sub
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
        End If
        OpenDocument()
    End Sub
    ''' <summary>
    ''' Returns True only when the HTML was written. NewDocument, openToolStripButton_Click and
    ''' FormClosing use a False result to abort. The path is replaced only after the write to the
    ''' chosen file succeeds, so a failed save-as keeps the old path.
    ''' </summary>
    Private Function SaveDocument() As Boolean
        If File.Exists(DocumentNameAndPath) Then
            Return SaveHTMLFile(DocumentNameAndPath)
        End If
        Dim dlg As New SaveFileDialog With {.Filter = "HTML Files|*.html", .OverwritePrompt = True}
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If Not SaveHTMLFile(dlg.FileName) Then Return False
            DocumentNameAndPath = dlg.FileName
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Write errors are shown to the user and turned into False rather than thrown.
    ''' </summary>
    Private Function SaveHTMLFile(ByVal fileName As String) As Boolean
        Try
            IO.File.WriteAllText(fileName, oEdit.DocumentHTML)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Save File Failed")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' CheckFileExists makes the dialog refuse names that do not exist, so LoadHTMLFile receives an
    ''' existing file.
    ''' </summary>
    Private Sub OpenDocument()
        Dim dlg As New OpenFileDialog With {.Filter = "HTML files (*.html)|*.html|HTM files (*.htm)|*.htm|All files (*.*)|*.*", .CheckFileExists = True, .Multiselect = False}
        dlg.InitialDirectory = Computer.JustPath(Me.DocumentNameAndPath)
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            LoadHTMLFile(dlg.FileName)
        End If
    End Sub
    ''' <summary>
    ''' StreamReader reads the text as UTF-8 unless a byte-order mark names another encoding. Read
    ''' errors are not caught and reach the caller.
    ''' </summary>
    Private Sub LoadHTMLFile(ByVal fileName As String)
        Dim str As String
        Using reader As New System.IO.StreamReader(fileName)
            str = reader.ReadToEnd()
        End Using
        ' Only an exact "<body>" tag is stripped; a body tag with attributes leaves the whole text
        ' in place. The "+ 6" skips the six characters of "<body>". For
        ' "<html><body>Hi</body></html>", iStart is 6 and iEnd is 14, so Substring(12, 2) gives
        ' "Hi". Without a closing "</body>", the rest of the text is taken.
        If (str.IndexOf("<body>", StringComparison.OrdinalIgnoreCase) >= 0) Then
            Dim iStart As Integer = str.IndexOf("<body>", StringComparison.OrdinalIgnoreCase)
            Dim iEnd As Integer = str.IndexOf("</body>", StringComparison.OrdinalIgnoreCase)
            If iEnd < 0 Then iEnd = str.Length
            oEdit.DocumentHTML = str.Substring(iStart + 6, iEnd - iStart - 6)
        Else
            oEdit.DocumentHTML = str
        End If
        ' Updated after a successful load, so later saves overwrite this file without asking.
        Me.DocumentNameAndPath = fileName
    End Sub

    Private Sub newToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles newToolStripMenuItem.Click
        NewDocument()
    End Sub

    Private Sub AlignLeftToolstripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignLeftToolstripButton.Click
        oEdit.Justify_Left()
    End Sub

    Private Sub AlignCenterToolstripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignCenterToolstripButton.Click
        oEdit.Justify_Center()
    End Sub

    Private Sub AlignRightToolstripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignRightToolstripButton.Click
        oEdit.Justify_Right()
    End Sub

    Private Sub AlignFullToolstripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignFullToolstripButton.Click
        oEdit.Justify_Full()
    End Sub

    Private Sub InsertImageToolstripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertImageToolstripButton.Click
        oEdit.Insert_Image(Nothing)
    End Sub

    ''' <summary>
    ''' The cut, copy and paste menu items reuse the toolbar handlers so both routes run the same
    ''' control call.
    ''' </summary>
    Private Sub cutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cutToolStripMenuItem.Click
        cutToolStripButton_Click(sender, e)

    End Sub

    Private Sub copyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copyToolStripMenuItem.Click
        copyToolStripButton_Click(sender, e)
    End Sub

    Private Sub pasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pasteToolStripMenuItem.Click
        pasteToolStripButton_Click(sender, e)
    End Sub

    Private Sub printPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles printPreviewToolStripMenuItem.Click
        oEdit.print_Preview()
    End Sub

    Private Sub selectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectAllToolStripMenuItem.Click
        oEdit.SelectAll_Document()
    End Sub

    Private Sub BoldtoolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoldtoolStripButton.Click
        oEdit.bold_document()
    End Sub

    Private Sub ItalictoolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItalictoolStripButton.Click
        oEdit.Italic_document()
    End Sub

    Private Sub UnderlinetoolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnderlinetoolStripButton.Click
        oEdit.Underline_document()
    End Sub


    Private Sub exitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub aboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles aboutToolStripMenuItem.Click
        MessageBox.Show("HTML Email Editor for use with Impact Automation.", "Impact", MessageBoxButtons.OK)
    End Sub


    Private Sub saveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveToolStripButton.Click
        SaveDocument()
    End Sub

    Private Sub saveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveToolStripMenuItem.Click
        SaveDocument()
    End Sub


    Private Sub RemoveFormattingToolStripButton_Click(sender As Object, e As EventArgs) Handles RemoveFormattingToolStripButton.Click
        oEdit.Remove_Formatting()
    End Sub

    ''' <summary>
    ''' ExecCommand applies the colour to the current selection. GetColor returns Nothing when the
    ''' dialog is cancelled, and then nothing is changed.
    ''' </summary>
    Private Sub ForeColorToolStripButton_Click(sender As Object, e As EventArgs) Handles ForeColorToolStripButton.Click
        Dim colorValue As String = GetColor()

        If colorValue IsNot Nothing Then
            oEdit.Document.ExecCommand("ForeColor", False, colorValue)
        End If

    End Sub

    ''' <summary>
    ''' Same as ForeColorToolStripButton_Click, but BackColor sets the highlight behind the selected
    ''' text.
    ''' </summary>
    Private Sub HighlightColorToolStripButton_Click(sender As Object, e As EventArgs) Handles HighlightColorToolStripButton.Click
        Dim colorValue As String = GetColor()

        If colorValue IsNot Nothing Then
            oEdit.Document.ExecCommand("BackColor", False, colorValue)
        End If
    End Sub

    ''' <summary>
    ''' Returns a CSS rgb() string built from the red, green and blue bytes; pure red gives
    ''' "rgb(255,0,0)". The alpha channel is dropped. A cancelled dialog or any exception gives
    ''' Nothing.
    ''' </summary>
    Private Function GetColor() As String

        Dim dlg = New ColorDialog

        Try

            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Return "rgb(" & dlg.Color.R & "," & dlg.Color.G & "," & dlg.Color.B & ")"
            Else
                Return Nothing
            End If
        Catch
            Return Nothing
        End Try
    End Function

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles toolStripButton1.Click
        oEdit.SpellCheckDocument(True)
    End Sub

    ''' <summary>
    ''' The HTML is copied first because the loop rewrites image src attributes to cid: references.
    ''' The Finally block puts the original HTML back whether or not sending succeeds.
    ''' </summary>
    Private Sub SaveAsEmailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAsEmailToolStripMenuItem.Click
        'Build an email
        Dim contents As String = oEdit.DocumentHTML
        Dim message As New System.Net.Mail.MailMessage()
        Try
        message.[To].Add(New System.Net.Mail.MailAddress("you@your.address"))
        message.From = New System.Net.Mail.MailAddress("someone@their.address")
        message.Subject = "Test Subject"
        message.IsBodyHtml = True


        Dim resources As New List(Of System.Net.Mail.LinkedResource)

        ' Only src values that parse as file URIs become linked resources. The MIME subtype is the
        ' file extension without its dot, so "C:\pics\logo.png" gives "image/png". A src that is
        ' not an absolute URI makes the Uri constructor throw; the Finally block still restores
        ' the HTML before the exception leaves.
        For Each element As HtmlElement In oEdit.GetItemsByTagName("img")
            Dim fileUri As New System.Uri(element.GetAttribute("src"))
            If fileUri.IsFile Then
                Dim resource As New System.Net.Mail.LinkedResource(fileUri.LocalPath, "image/" + (New IO.FileInfo(fileUri.LocalPath)).Extension.Substring(1)) With {.ContentId = Guid.NewGuid().ToString()}
                element.SetAttribute("src", ("cid:" + resource.ContentId))
                resources.Add(resource)
            End If
        Next

        ' Built after the src rewrite, so the HTML view holds the cid references that match the
        ' ContentId of each linked resource.
        Dim htmlView As System.Net.Mail.AlternateView = System.Net.Mail.AlternateView.CreateAlternateViewFromString(oEdit.Document.Body.OuterHtml, Nothing, "text/html")
        For Each resource As Net.Mail.LinkedResource In resources
            htmlView.LinkedResources.Add(resource)
        Next
        message.AlternateViews.Add(htmlView)


        'send the text version
        Dim plainView As System.Net.Mail.AlternateView = System.Net.Mail.AlternateView.CreateAlternateViewFromString(oEdit.Document.Body.InnerText, System.Text.Encoding.UTF8, "text/plain")

        message.AlternateViews.Add(plainView)

        ' With SpecifiedPickupDirectory, Send writes the message as a file into the pickup folder
        ' under the application's startup path instead of connecting to the named host.
        Dim smtp = New System.Net.Mail.SmtpClient("mysmtphost") With {.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.SpecifiedPickupDirectory, .PickupDirectoryLocation = Application.StartupPath & "/SMTPPickupFolder"}

        smtp.Send(message)
        Finally
            oEdit.DocumentHTML = contents
            message.Dispose()
        End Try

        ' Reached only when Send did not throw.
        MessageBox.Show("Successfully saved to " & vbCrLf & vbCrLf & " " & Application.StartupPath & "/SMTPPickupFolder")
    End Sub

    Private Sub SpellCheckButtonDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        htmlEditControl1.SpellCheckDocument(True)
    End Sub

    Private Sub btnSpellCheck_Click(sender As Object, e As EventArgs)
        htmlEditControl1.SpellCheckDocument(False)
    End Sub

    ''' <summary>
    ''' The size check allows up to 128 * 1024 = 131072 bytes, so a file of exactly that size is
    ''' accepted. The data URI subtype comes from the extension, so "photo.jpg" gives
    ''' "data:image/jpg;base64,..." followed by the encoded bytes.
    ''' </summary>
    Private Sub btnInsrtImage_Click(sender As Object, e As EventArgs)
        Using dialog As New OpenFileDialog
            dialog.InitialDirectory = "c:\"
            dialog.Filter = "Image Files|*.jpg;*.jpeg;*.png;*.gif|All files (*.*)|*.*"
            dialog.FilterIndex = 1
            dialog.RestoreDirectory = True

            If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim filePath As String = dialog.FileName

                If New System.IO.FileInfo(filePath).Length > 128 * 1024 Then
                    MessageBox.Show("This editor limits file sizes to those below 128Kb. It is not recommended to embed files larger than 32K. Please select another file.")
                    Return
                End If

                'add an img element, with an inline (embedded) image.

                htmlEditControl1.InsertHTMLElement("img").SetAttribute("src", "data:image/" & (New System.IO.FileInfo(filePath)).Extension.Remove(0, 1) & ";base64," & Base64fromImage(filePath))

                'To Add an image as a resource (that is an external file 
                Dim u = htmlEditControl1.InsertHTMLElement("image")
                u.SetAttribute("src", "https://www.google.com/images/branding/googlelogo/1x/googlelogo_color_272x92dp.png")

            End If
        End Using
    End Sub


    ''' <summary>
    ''' The whole file is read into memory. Base64 turns each 3 bytes into 4 characters, so a
    ''' 131072-byte file becomes 174764 characters.
    ''' </summary>
    Private Function Base64fromImage(ImagePath As String) As String
        Dim bytes As Byte() = System.IO.File.ReadAllBytes(ImagePath)
        Dim returnValue As String = Convert.ToBase64String(bytes)
        Return returnValue
    End Function


    ''' <summary>
    ''' Toggles the control's property grid. ToolStripButton3_Click does the same.
    ''' </summary>
    Private Sub PropertiesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PropertiesToolStripMenuItem.Click
        oEdit.ShowPropertyGrid = Not (oEdit.ShowPropertyGrid)
    End Sub


    Private Sub InsertFieldsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertFieldsToolStripMenuItem.Click
        SplitContainer1.Panel1Collapsed = Not SplitContainer1.Panel1Collapsed
    End Sub

    ''' <summary>
    ''' Works on DocumentClone so that replacing links does not change the document being edited.
    ''' doc.Links holds anchors with an href, which every merge link has because InsertField gives
    ''' it href="#". Each link's data-merge name is looked up as a contact field display name, and
    ''' the value for cContact is formatted by field type. A link whose name finds no field is
    ''' replaced with empty text, so it disappears from the preview.
    ''' </summary>
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        Try
            Dim doc As HtmlDocument = htmlEditControl1.DocumentClone
            For Each el As HtmlElement In doc.Links
                Dim value As String = ""
                Dim fld As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, el.GetAttribute("data-merge"))
                If fld IsNot Nothing Then
                    Select Case DirectCast(fld, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType

                        ' Text values that look like RTF or HTML are turned into plain text. An
                        ' uppercase prefix of "{\RTF1" selects RTF conversion; the listed tag
                        ' prefixes, or any other leading "<", select HTML conversion. Conversion
                        ' of the raw value runs again after the earlier DOCTYPE and span passes.
                        ' Any exception shows a line of underscores instead.
                        Case Act.Framework.Database.FieldDataType.Text

                            Try
                                value = CStr(fld.GetValue(cContact))
                                If value.StartsWith("<!DOCTYPE html") Then value = RTF.ConvertHTMLtoTXT(value)
                                If value.ToString.Contains("</span>") Then value = RTF.ConvertSpantoTXT(value)

                                If value.ToUpper.StartsWith("{\RTF1") Then
                                    value = RTF.ConvertRTFtoTXT(CStr(fld.GetValue(cContact)), New System.Windows.Forms.RichTextBox)
                                ElseIf value.ToUpper.StartsWith("<SPAN ") Or value.ToUpper.StartsWith("<!DOCTYPE ") Or value.ToUpper.StartsWith("<P ") Or value.ToUpper.StartsWith("<TABLE ") Or value.ToUpper.StartsWith("<OL ") Or value.ToUpper.StartsWith("<A ") Or value.ToUpper.StartsWith("<UL ") Then
                                    value = RTF.ConvertHtmlToPlainText(CStr(fld.GetValue(cContact)))
                                ElseIf value.ToUpper.StartsWith("<") Then
                                    value = RTF.ConvertHtmlToPlainText(CStr(fld.GetValue(cContact)))
                                    If value Is String.Empty Then value = CStr(fld.GetValue(cContact))
                                End If

                            Catch ex As Exception
                                value = "___________________"
                            End Try

                        Case Act.Framework.Database.FieldDataType.Memo
                            Try
                                value = CStr(fld.GetValue(cContact))
                            Catch ex As Exception
                                value = "___________________"
                            End Try
                        ' Each formatted type reads its own preference key, stores a default when
                        ' the key is empty, and passes the value through String.Format. The Date
                        ' type reads the "AnnualEvent" key and the Day type reads the "Date" key.
                        Case Act.Framework.Database.FieldDataType.Date
                            Dim dateFormat As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                            If dateFormat = "" Then
                                Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                dateFormat = "{0:d}"
                            End If
                            value = String.Format(dateFormat, fld.GetValue(cContact))
                        Case Act.Framework.Database.FieldDataType.Currency
                            Dim dateFormat As String = Preferences.GetValue("FieldDataType.Currency")
                            If dateFormat = "" Then
                                Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                dateFormat = "{0:c}"
                            End If
                            value = String.Format(dateFormat, fld.GetValue(cContact))
                        Case Act.Framework.Database.FieldDataType.Day
                            Dim dateFormat As String = Preferences.GetValue("FieldDataType.Date")
                            If dateFormat = "" Then
                                Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                dateFormat = "{0:d}"
                            End If
                            value = String.Format(dateFormat, fld.GetValue(cContact))
                        Case Act.Framework.Database.FieldDataType.DateTime
                            Dim dateFormat As String = Preferences.GetValue("FieldDataType.DateTime")
                            If dateFormat = "" Then
                                Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                dateFormat = "{0:G}"
                            End If
                            value = String.Format(dateFormat, fld.GetValue(cContact))
                        Case Act.Framework.Database.FieldDataType.Time
                            Dim dateFormat As String = Preferences.GetValue("FieldDataType.Time")
                            If dateFormat = "" Then
                                Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                dateFormat = "{0:t}"
                            End If
                            value = String.Format(dateFormat, fld.GetValue(cContact))
                        Case Act.Framework.Database.FieldDataType.Decimal
                            Dim dateFormat As String = Preferences.GetValue("FieldDataType.Decimal")
                            If dateFormat = "" Then
                                Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                dateFormat = "{0:n}"
                            End If
                            value = String.Format(dateFormat, fld.GetValue(cContact))
                        ' With the default "{0:n0}", a value of 1234.4 becomes "1,234" in a
                        ' culture that uses commas for thousands.
                        Case Act.Framework.Database.FieldDataType.Number
                            Dim dateFormat As String = Preferences.GetValue("FieldDataType.Number")
                            If dateFormat = "" Then
                                Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                dateFormat = "{0:n0}"
                            End If
                            value = String.Format(dateFormat, fld.GetValue(cContact))

                        ' The preference holds the true and false text split at the first colon.
                        ' With "Yes:No", True gives "Yes" and False gives "No". A string without a
                        ' colon makes the True branch throw, and the catch falls back to the
                        ' value's ToString.
                        Case Act.Framework.Database.FieldDataType.Boolean

                            Try
                                Dim dateFormat As String = Preferences.GetValue("FieldDataType.YesNo")
                                If dateFormat = "" Then
                                    Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                    dateFormat = "TRUE:FALSE"
                                End If
                                If fld.GetValue(cContact) = True Then
                                    value = dateFormat.Substring(0, dateFormat.IndexOf(":"))
                                Else
                                    value = dateFormat.Substring(dateFormat.IndexOf(":") + 1)
                                End If
                            Catch ex As Exception
                                value = DirectCast(fld, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(cContact).ToString
                            End Try
                        Case Else
                            Try
                                If DirectCast(fld, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(cContact) IsNot Nothing Then
                                    value = DirectCast(fld, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(cContact).ToString
                                Else
                                    value = String.Empty
                                End If
                            Catch ex As Exception
                                value = CStr(fld.GetValue(cContact))
                            End Try
                    End Select
                    ' Hyperlink fields keep the anchor and point both its text and href at the
                    ' value. Every other type replaces the whole anchor, tags included, with plain
                    ' text through OuterText.
                    If DirectCast(fld, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType = Act.Framework.Database.FieldDataType.Hyperlink Then
                        el.InnerText = value
                        el.SetAttribute("href", value)
                    Else
                        el.OuterText = value
                    End If

                Else
                    el.OuterText = ""
                End If

            Next

            ' Only the body's inner HTML is passed on, together with the email address from the
            ' user's own contact record.
            Dim frm As New frmHTMLPreview(doc.Body.InnerHtml, "", HostFramework.Contacts.GetMyRecord().ValidEmailAddress)


            frm.ShowDialog()


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub lstFields_DoubleClick(sender As Object, e As EventArgs) Handles lstFields.DoubleClick
        InsertField()
    End Sub

    Private Sub btnInsertField_Click(sender As Object, e As EventArgs) Handles btnInsertField.Click
        InsertField()
    End Sub
    ''' <summary>
    ''' Builds a merge anchor whose data-merge attribute and visible text are both the selected
    ''' display name. "Company" gives &lt;a data-merge="Company" href="#"&gt;Company&lt;/a&gt;.
    ''' Errors are logged, not shown.
    ''' </summary>
    Private Sub InsertField()
        Try
            Dim fld As String = "<a data-merge=""" + lstFields.SelectedItem + """ href=""#"">" + lstFields.SelectedItem + "</a>"
            htmlEditControl1.InsertAtCursor(fld)
        Catch ex As Exception
            LogError.Write(ex, "InsertField")
        End Try
    End Sub

    Private Sub tsInsertFields_Click(sender As Object, e As EventArgs) Handles tsInsertFields.Click
        SplitContainer1.Panel1Collapsed = Not SplitContainer1.Panel1Collapsed
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        oEdit.ShowPropertyGrid = Not (oEdit.ShowPropertyGrid)
    End Sub

    ''' <summary>
    ''' Yes closes only if the save succeeds. A failed or cancelled save, or choosing Cancel, keeps
    ''' the form open. No closes and discards the changes.
    ''' </summary>
    Private Sub frmHTMLEditor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If oEdit.IsDirty Then
            Dim res As DialogResult = MessageBox.Show("Save Changes?", "Editor", MessageBoxButtons.YesNoCancel)
            Select Case res
                Case Windows.Forms.DialogResult.Yes
                    If Not SaveDocument() Then e.Cancel = True
                Case Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Switches between the rendered view and the HTML source view. ToolStripButton2_Click does the
    ''' same.
    ''' </summary>
    Private Sub ShowCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowCodeToolStripMenuItem.Click
        htmlEditControl1.InCodeView = Not (htmlEditControl1.InCodeView)

    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        htmlEditControl1.InCodeView = Not (htmlEditControl1.InCodeView)

    End Sub

End Class
