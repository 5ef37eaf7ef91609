' Hosts a rich-text editor inside a user control and connects a Janus command manager's toolbars
' and context menu to the RichTextBox's clipboard, undo, font, alignment, bullet and printing
' features. A keyword table (Words), filled by AddKeyWord or AddKeywordsSQL, drives syntax
' colouring: ColorAllLines passes every line to ColorLineNumber, which recolours space-separated
' tokens by moving the selection over them. Colouring works through the selection, so the Load
' handler attaches the SelectionChanged and TextChanged handlers by hand, and the colouring code
' detaches them around each pass and then restores them. SelectionChanged keeps the toolbar in
' step with the caret's formatting, while command clicks and value changes push toolbar state back
' into the selection. Key presses and text changes raise IsDirtyChanged, and printing pages the
' text across PrintPage calls using a shared character offset.
Imports Janus.Windows.EditControls

Public Class ursRTFEditor


    ''' <summary>
    ''' Raised on every key press and on every TextChanged while that handler is attached, not only
    ''' when a clean or dirty state flips, so it means "edited" rather than a change of state; it
    ''' always carries empty EventArgs.
    ''' </summary>
    Public Event IsDirtyChanged As EventHandler

    Private Enum EditMessages As Integer
        LineIndex = &HBB
        LineFromChar = &HC9
        GetFirstVisibleLine = &HCE
        CharFromPos = &HD7
        PosFromChar = &H426
    End Enum

    ''' <summary>
    ''' Adds one keyword row to Words and stores its colour by name, so ColorLineNumber can rebuild
    ''' the colour with Color.FromName. Word is the table's primary key, so a word already present
    ''' makes Rows.Add throw and the catch drops it; the first colour given for a word is the one
    ''' kept.
    ''' </summary>
    Public Function AddKeyWord(ByVal strKW As String, ByVal strcolor As Color) As Object
        Dim newRow As DataRow = Words.NewRow

        newRow("Word") = strKW

        ' Comparing a Color structure with Nothing tests it against the default value
        ' (Color.Empty), so passing an empty colour falls back to blue.
        If strcolor = Nothing Then

            newRow("Color") = Drawing.Color.Blue.Name

        Else
            newRow("Color") = strcolor.Name
        End If

        ' A DataTable ignores case by default, so adding "select" after "SELECT" also breaks the
        ' primary key and is silently dropped here.
        Try
            Words.Rows.Add(newRow)
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Registers the T-SQL reserved words in upper case, all blue, through AddKeyWord. Tokens typed
    ''' in lower case still match unless CaseSensitive is set, because ColorLineNumber lowercases
    ''' the line and the table lookup ignores case. A second call adds nothing, since every word is
    ''' already a key.
    ''' </summary>
    Public Function AddKeywordsSQL() As Object
        AddKeyWord("ADD", Drawing.Color.Blue)
        AddKeyWord("ALL", Drawing.Color.Blue)
        AddKeyWord("ALTER", Drawing.Color.Blue)
        AddKeyWord("AND", Drawing.Color.Blue)
        AddKeyWord("ANY", Drawing.Color.Blue)
        AddKeyWord("AS", Drawing.Color.Blue)
        AddKeyWord("ASC", Drawing.Color.Blue)
        AddKeyWord("AUTHORIZATION", Drawing.Color.Blue)
        AddKeyWord("BACKUP", Drawing.Color.Blue)
        AddKeyWord("BEGIN", Drawing.Color.Blue)
        AddKeyWord("BETWEEN", Drawing.Color.Blue)
        AddKeyWord("BREAK", Drawing.Color.Blue)
        AddKeyWord("BROWSE", Drawing.Color.Blue)
        AddKeyWord("BULK", Drawing.Color.Blue)
        AddKeyWord("BY", Drawing.Color.Blue)
        AddKeyWord("CASCADE", Drawing.Color.Blue)
        AddKeyWord("CASE", Drawing.Color.Blue)
        AddKeyWord("CHECK", Drawing.Color.Blue)
        AddKeyWord("CHECKPOINT", Drawing.Color.Blue)
        AddKeyWord("CLOSE", Drawing.Color.Blue)
        AddKeyWord("CLUSTERED", Drawing.Color.Blue)
        AddKeyWord("COALESCE", Drawing.Color.Blue)
        AddKeyWord("COLLATE", Drawing.Color.Blue)
        AddKeyWord("COLUMN", Drawing.Color.Blue)
        AddKeyWord("COMMIT", Drawing.Color.Blue)
        AddKeyWord("COMPUTE", Drawing.Color.Blue)
        AddKeyWord("CONSTRAINT", Drawing.Color.Blue)
        AddKeyWord("CONTAINS", Drawing.Color.Blue)
        AddKeyWord("CONTAINSTABLE", Drawing.Color.Blue)
        AddKeyWord("CONTINUE", Drawing.Color.Blue)
        AddKeyWord("CONVERT", Drawing.Color.Blue)
        AddKeyWord("CREATE", Drawing.Color.Blue)
        AddKeyWord("CROSS", Drawing.Color.Blue)
        AddKeyWord("CURRENT", Drawing.Color.Blue)
        AddKeyWord("CURRENT_DATE", Drawing.Color.Blue)
        AddKeyWord("CURRENT_TIME", Drawing.Color.Blue)
        AddKeyWord("CURRENT_TIMESTAMP", Drawing.Color.Blue)
        AddKeyWord("CURRENT_USER", Drawing.Color.Blue)
        AddKeyWord("CURSOR", Drawing.Color.Blue)
        AddKeyWord("DATABASE", Drawing.Color.Blue)
        AddKeyWord("DBCC", Drawing.Color.Blue)
        AddKeyWord("DEALLOCATE", Drawing.Color.Blue)
        AddKeyWord("DECLARE", Drawing.Color.Blue)
        AddKeyWord("DEFAULT", Drawing.Color.Blue)
        AddKeyWord("DELETE", Drawing.Color.Blue)
        AddKeyWord("DENY", Drawing.Color.Blue)
        AddKeyWord("DESC", Drawing.Color.Blue)
        AddKeyWord("DISK", Drawing.Color.Blue)
        AddKeyWord("DISTINCT", Drawing.Color.Blue)
        AddKeyWord("DISTRIBUTED", Drawing.Color.Blue)
        AddKeyWord("DOUBLE", Drawing.Color.Blue)
        AddKeyWord("DROP", Drawing.Color.Blue)
        AddKeyWord("DUMMY", Drawing.Color.Blue)
        AddKeyWord("DUMP", Drawing.Color.Blue)
        AddKeyWord("ELSE", Drawing.Color.Blue)
        AddKeyWord("END", Drawing.Color.Blue)
        AddKeyWord("ERRLVL", Drawing.Color.Blue)
        AddKeyWord("ESCAPE", Drawing.Color.Blue)
        AddKeyWord("EXCEPT", Drawing.Color.Blue)
        AddKeyWord("EXEC", Drawing.Color.Blue)
        AddKeyWord("EXECUTE", Drawing.Color.Blue)
        AddKeyWord("EXISTS", Drawing.Color.Blue)
        AddKeyWord("EXIT", Drawing.Color.Blue)
        AddKeyWord("FETCH", Drawing.Color.Blue)
        AddKeyWord("FILE", Drawing.Color.Blue)
        AddKeyWord("FILLFACTOR", Drawing.Color.Blue)
        AddKeyWord("FOR", Drawing.Color.Blue)
        AddKeyWord("FOREIGN", Drawing.Color.Blue)
        AddKeyWord("FREETEXT", Drawing.Color.Blue)
        AddKeyWord("FREETEXTTABLE", Drawing.Color.Blue)
        AddKeyWord("FROM", Drawing.Color.Blue)
        AddKeyWord("FULL", Drawing.Color.Blue)
        AddKeyWord("FUNCTION", Drawing.Color.Blue)
        AddKeyWord("GOTO", Drawing.Color.Blue)
        AddKeyWord("GRANT", Drawing.Color.Blue)
        AddKeyWord("GROUP", Drawing.Color.Blue)
        AddKeyWord("HAVING", Drawing.Color.Blue)
        AddKeyWord("HOLDLOCK", Drawing.Color.Blue)
        AddKeyWord("IDENTITY", Drawing.Color.Blue)
        AddKeyWord("IDENTITY_INSERT", Drawing.Color.Blue)
        AddKeyWord("IDENTITYCOL", Drawing.Color.Blue)
        AddKeyWord("IF", Drawing.Color.Blue)
        AddKeyWord("IN", Drawing.Color.Blue)
        AddKeyWord("INDEX", Drawing.Color.Blue)
        AddKeyWord("INNER", Drawing.Color.Blue)
        AddKeyWord("INSERT", Drawing.Color.Blue)
        AddKeyWord("INTERSECT", Drawing.Color.Blue)
        AddKeyWord("INTO", Drawing.Color.Blue)
        AddKeyWord("IS", Drawing.Color.Blue)
        AddKeyWord("JOIN", Drawing.Color.Blue)
        AddKeyWord("KEY", Drawing.Color.Blue)
        AddKeyWord("KILL", Drawing.Color.Blue)
        AddKeyWord("LEFT", Drawing.Color.Blue)
        AddKeyWord("LIKE", Drawing.Color.Blue)
        AddKeyWord("LINENO", Drawing.Color.Blue)
        AddKeyWord("LOAD", Drawing.Color.Blue)
        AddKeyWord("NATIONAL", Drawing.Color.Blue)
        AddKeyWord("NOCHECK", Drawing.Color.Blue)
        AddKeyWord("NONCLUSTERED", Drawing.Color.Blue)
        AddKeyWord("NOT", Drawing.Color.Blue)
        AddKeyWord("NULL", Drawing.Color.Blue)
        AddKeyWord("NULLIF", Drawing.Color.Blue)
        AddKeyWord("OF", Drawing.Color.Blue)
        AddKeyWord("OFF", Drawing.Color.Blue)
        AddKeyWord("OFFSETS", Drawing.Color.Blue)
        AddKeyWord("ON", Drawing.Color.Blue)
        AddKeyWord("OPEN", Drawing.Color.Blue)
        AddKeyWord("OPENDATASOURCE", Drawing.Color.Blue)
        AddKeyWord("OPENQUERY", Drawing.Color.Blue)
        AddKeyWord("OPENROWSET", Drawing.Color.Blue)
        AddKeyWord("OPENXML", Drawing.Color.Blue)
        AddKeyWord("OPTION", Drawing.Color.Blue)
        AddKeyWord("OR", Drawing.Color.Blue)
        AddKeyWord("ORDER", Drawing.Color.Blue)
        AddKeyWord("OUTER", Drawing.Color.Blue)
        AddKeyWord("OVER", Drawing.Color.Blue)
        AddKeyWord("PERCENT", Drawing.Color.Blue)
        AddKeyWord("PLAN", Drawing.Color.Blue)
        AddKeyWord("PRECISION", Drawing.Color.Blue)
        AddKeyWord("PRIMARY", Drawing.Color.Blue)
        AddKeyWord("PRINT", Drawing.Color.Blue)
        AddKeyWord("PROC", Drawing.Color.Blue)
        AddKeyWord("PROCEDURE", Drawing.Color.Blue)
        AddKeyWord("PUBLIC", Drawing.Color.Blue)
        AddKeyWord("RAISERROR", Drawing.Color.Blue)
        AddKeyWord("READ", Drawing.Color.Blue)
        AddKeyWord("READTEXT", Drawing.Color.Blue)
        AddKeyWord("RECONFIGURE", Drawing.Color.Blue)
        AddKeyWord("REFERENCES", Drawing.Color.Blue)
        AddKeyWord("REPLICATION", Drawing.Color.Blue)
        AddKeyWord("RESTORE", Drawing.Color.Blue)
        AddKeyWord("RESTRICT", Drawing.Color.Blue)
        AddKeyWord("RETURN", Drawing.Color.Blue)
        AddKeyWord("REVOKE", Drawing.Color.Blue)
        AddKeyWord("RIGHT", Drawing.Color.Blue)
        AddKeyWord("ROLLBACK", Drawing.Color.Blue)
        AddKeyWord("ROWCOUNT", Drawing.Color.Blue)
        AddKeyWord("ROWGUIDCOL", Drawing.Color.Blue)
        AddKeyWord("RULE", Drawing.Color.Blue)
        AddKeyWord("SAVE", Drawing.Color.Blue)
        AddKeyWord("SCHEMA", Drawing.Color.Blue)
        AddKeyWord("SELECT", Drawing.Color.Blue)
        AddKeyWord("SESSION_USER", Drawing.Color.Blue)
        AddKeyWord("SET", Drawing.Color.Blue)
        AddKeyWord("SETUSER", Drawing.Color.Blue)
        AddKeyWord("SHUTDOWN", Drawing.Color.Blue)
        AddKeyWord("SOME", Drawing.Color.Blue)
        AddKeyWord("STATISTICS", Drawing.Color.Blue)
        AddKeyWord("SYSTEM_USER", Drawing.Color.Blue)
        AddKeyWord("TABLE", Drawing.Color.Blue)
        AddKeyWord("TEXTSIZE", Drawing.Color.Blue)
        AddKeyWord("THEN", Drawing.Color.Blue)
        AddKeyWord("TO", Drawing.Color.Blue)
        AddKeyWord("TOP", Drawing.Color.Blue)
        AddKeyWord("TRAN", Drawing.Color.Blue)
        AddKeyWord("TRANSACTION", Drawing.Color.Blue)
        AddKeyWord("TRIGGER", Drawing.Color.Blue)
        AddKeyWord("TRUNCATE", Drawing.Color.Blue)
        AddKeyWord("TSEQUAL", Drawing.Color.Blue)
        AddKeyWord("UNION", Drawing.Color.Blue)
        AddKeyWord("UNIQUE", Drawing.Color.Blue)
        AddKeyWord("UPDATE", Drawing.Color.Blue)
        AddKeyWord("UPDATETEXT", Drawing.Color.Blue)
        AddKeyWord("USE", Drawing.Color.Blue)
        AddKeyWord("USER", Drawing.Color.Blue)
        AddKeyWord("VALUES", Drawing.Color.Blue)
        AddKeyWord("VARYING", Drawing.Color.Blue)
        AddKeyWord("VIEW", Drawing.Color.Blue)
        AddKeyWord("WAITFOR", Drawing.Color.Blue)
        AddKeyWord("WHEN", Drawing.Color.Blue)
        AddKeyWord("WHERE", Drawing.Color.Blue)
        AddKeyWord("WHILE", Drawing.Color.Blue)
        AddKeyWord("WITH", Drawing.Color.Blue)
        AddKeyWord("WRITETEXT", Drawing.Color.Blue)
    End Function

#Region "Variables"
    ''' <summary>
    ''' Read only by ColorLineNumber; the default False means token case is ignored when keywords
    ''' are matched.
    ''' </summary>
    Private _SyntaxHighlight_CaseSensitive As Boolean = False
    ''' <summary>
    ''' Keyword table with a "Word" column (the primary key) and a "Color" column holding a colour
    ''' name string; the constructor builds both columns before any keyword can be added.
    ''' </summary>
    Dim Words As New DataTable()

#End Region

#Region "Properties"
    ''' <summary>
    ''' When True, ColorLineNumber keeps the line's original case and, after the case-ignoring table
    ''' lookup, also checks the stored word against the token with = before it applies the keyword
    ''' colour.
    ''' </summary>
    Public Property CaseSensitive() As Boolean
        Get
            Return _SyntaxHighlight_CaseSensitive
        End Get
        Set(ByVal Value As Boolean)
            _SyntaxHighlight_CaseSensitive = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the whole document as RTF markup, formatting included. Assigning replaces all
    ''' content and, once the Load handler has attached its handler, raises TextChanged and so
    ''' IsDirtyChanged.
    ''' </summary>
    Public Property TextRTF() As String
        Get
            Return RichTextBox1.Rtf
        End Get
        Set(ByVal Value As String)
            RichTextBox1.Rtf = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain-text view of the document. Reading drops all formatting, and assigning replaces the
    ''' content with unformatted text, so any keyword colouring has to be redone with ColorAllLines.
    ''' </summary>
    Public Property TextASC() As String
        Get
            Return RichTextBox1.Text
        End Get

        Set(ByVal Value As String)
            RichTextBox1.Text = Value
        End Set

    End Property

    Public Property BackGroundColor() As Color
        Get
            Return RichTextBox1.BackColor
        End Get
        Set(ByVal Value As Color)
            RichTextBox1.BackColor = Value
        End Set
    End Property


#End Region

#Region "Methods"

    ''' <summary>
    ''' Recolours every line in order and passes each line's first character index, from
    ''' GetFirstCharIndexFromLine, as the start offset that ColorLineNumber needs. Example: the
    ''' lines "select a" and "from t" get starts 0 and 9, which is eight characters plus one line
    ''' break.
    ''' </summary>
    Public Sub ColorAllLines()
        Dim nLine As Integer = 0
        Dim nCountLines As Integer = RichTextBox1.Lines.Length
        Dim lStart As Integer = 0

        ' nLine is still 0 here, so this exits only when the document has no lines.
        If nLine = 0 And nCountLines = 0 Then
            Exit Sub
        End If

        ' RemoveHandler on a handler that is not subscribed does nothing, so these calls do no
        ' harm when ColorLineNumber repeats them for each line.
        RemoveHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
        RemoveHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged

        Do While nLine < nCountLines
            lStart = RichTextBox1.GetFirstCharIndexFromLine(nLine)
            ColorLineNumber(nLine, lStart)
            nLine += 1
        Loop

        ' ColorLineNumber reattaches both handlers after each line, so they are detached once more
        ' here to keep a single subscription of each.
        RemoveHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
        RemoveHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged
        AddHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
        AddHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged
    End Sub

    ''' <summary>
    ''' Colours one line by splitting it on single spaces. For each token it selects the token's
    ''' span, counted from lStart, and sets SelectionColor: the keyword's colour if Words holds the
    ''' token, black otherwise. lStart must be the first character index of line LineIndex, or every
    ''' span shifts. Example: at lStart 20, "select *  from" puts "select" at 20 (length 6), "*" at
    ''' 27, an empty token at 29 and "from" at 30, because each token moves the index on by its
    ''' length plus one.
    ''' </summary>
    Public Sub ColorLineNumber(ByVal LineIndex As Integer, ByVal lStart As Integer)
        ' Both handlers stay off for the whole line. Each token moves the selection, and without
        ' this RichTextBox1_SelectionChanged would resync the toolbar once per token; TextChanged
        ' is removed so that no change event from recolouring reaches IsDirtyChanged.
        RemoveHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
        RemoveHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged

        Dim nWordCounter As Integer = 0
        Dim strLineTxt As String()
        Dim nWordIndex As Integer
        Dim strWord As String
        Dim dr As DataRow

        ' The caret is saved here so it can be restored after the token selections have moved it.
        Dim lSelectionStart As Integer = RichTextBox1.SelectionStart
        nWordIndex = lStart

        ' Only spaces split tokens, so "from," or two words joined by a tab are looked up whole
        ' and coloured black.
        If Me.CaseSensitive Then
            ' Lines(LineIndex) throws if LineIndex is beyond the last line, so callers must pass
            ' an existing line.
            strLineTxt = Split(RichTextBox1.Lines(LineIndex).ToString(), " ")
        Else
            ' Lowercasing lets tokens of any case reach the upper-case stored keywords through the
            ' table lookup, which ignores case.
            strLineTxt = Split(RichTextBox1.Lines(LineIndex).ToLower(), " ")
        End If

        For Each strWord In strLineTxt
            RichTextBox1.SelectionStart = nWordIndex
            RichTextBox1.SelectionLength = strWord.Length

            'Find the word in Words DataTable
            If Words.Rows.Contains(strWord) Then
                dr = Words.Rows.Find(strWord)
                ' In case-insensitive mode the lookup alone decides. In case-sensitive mode the
                ' stored word must also equal the token, and when it does not, SelectionColor is
                ' left unchanged for that token.
                If Not (Me.CaseSensitive) Or (Me.CaseSensitive And dr("Word") = strWord) Then
                    RichTextBox1.SelectionColor = Color.FromName(dr("Color"))
                End If
            Else
                ' Every token that is not a keyword is reset to black, which also clears colour
                ' left by an earlier pass after a keyword has been edited into an ordinary word.
                RichTextBox1.SelectionColor = Color.Black
            End If

            '+1 to account for each delimeter " "
            nWordIndex += strWord.Length + 1
        Next
        ' Restores the caret with an empty selection and sets black as the typing colour, so text
        ' typed next does not take the last keyword's colour.
        RichTextBox1.SelectionStart = lSelectionStart
        RichTextBox1.SelectionLength = 0
        RichTextBox1.SelectionColor = Color.Black

        ' If at most one subscription of each handler existed on entry, exactly one remains after
        ' this, whether or not the handlers were attached when the method was called.
        AddHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
        AddHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged
    End Sub


    ''' <summary>
    ''' Shows or hides the whole toolbar rebar.
    ''' </summary>
    Public Property ToolbarVisible() As Boolean
        Get
            Return TopRebarRTFEditor.Visible
        End Get
        Set(ByVal Value As Boolean)
            TopRebarRTFEditor.Visible = Value

        End Set
    End Property
    ''' <summary>
    ''' Reads or moves the command bar keyed "Formatting"; that key must exist in
    ''' UiCommandManager1.CommandBars.
    ''' </summary>
    Public Property ToolbarPostion() As Janus.Windows.UI.CommandBars.BarsDockStyle
        Get
            Return UiCommandManager1.CommandBars("Formatting").DockStyle
        End Get
        Set(ByVal Value As Janus.Windows.UI.CommandBars.BarsDockStyle)
            UiCommandManager1.CommandBars("Formatting").DockStyle = Value
        End Set
    End Property


#End Region

#Region "Methods / Subs"

    ''' <summary>
    ''' Builds the schema of the keyword table before any AddKeyWord call can run. The primary key
    ''' on Word is the key that Rows.Contains and Rows.Find search in ColorLineNumber.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Words.Columns.Add("Word")
        Words.PrimaryKey = New DataColumn() {Words.Columns(0)}
        Words.Columns.Add("Color")
        Dim strArray(-1) As String

    End Sub

#End Region

#Region "Event Handles"

#Region "FORM Related"

    ''' <summary>
    ''' Runs when the control loads. It makes RichTextBox1 fill PanelRTF, keeps the selection
    ''' highlighted when focus leaves (HideSelection False) and attaches the shared context menu.
    ''' Any exception is logged through LogError.
    ''' </summary>
    Private Sub ursRTF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            PanelRTF.Dock = DockStyle.Fill
            PanelRTF.BorderStyle = BorderStyle.None
            RichTextBox1.Dock = DockStyle.Fill
            RichTextBox1.HideSelection = False
            RichTextBox1.BorderStyle = BorderStyle.None
            ' RichTextBox1 is placed inside PanelRTF so that its Fill docking applies within the
            ' panel.
            PanelRTF.Controls.Add(RichTextBox1)
            RichTextBox1.BorderStyle = BorderStyle.None
            UiCommandManager1.SetContextMenu(RichTextBox1, Me.UiContextMenu1)

            ' These handlers are attached with AddHandler instead of a Handles clause, so
            ' ColorAllLines, ColorLineNumber and the undo loop can remove them and restore them.
            AddHandler Me.RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
            AddHandler Me.RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged

            AddHandler Me.RichTextBox1.KeyDown, AddressOf richTextBox1_KeyDown

            ' The size combo is filled last; its Single values are the ones that
            ' RichTextBox1_SelectionChanged selects by point size.
            PopulateFontSizeCombo()

        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try

    End Sub

#End Region

#Region "Edit.Cut  etc  REDO  Undo"

    ''' <summary>
    ''' One handler serves all three Cut commands; Copy, Paste, Undo and Redo below follow the same
    ''' pattern.
    ''' </summary>
    Private Sub Cut_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Cut1.Click, Cut2.Click, Cut3.Click
        RichTextBox1.Cut()
    End Sub

    Private Sub Copy_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Copy1.Click, Copy2.Click, Copy3.Click
        RichTextBox1.Copy()
    End Sub

    Private Sub Paste1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Paste3.Click, Paste1.Click, Paste2.Click
        RichTextBox1.Paste()
    End Sub
    ''' <summary>
    ''' Pastes the clipboard as Unicode text only, so any RTF formatting on the clipboard is
    ''' dropped; only PasteUnformatted3 is wired to this handler.
    ''' </summary>
    Private Sub PasteUnformatted1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles PasteUnformatted3.Click
        Dim DataObjectFormats As System.Windows.Forms.DataFormats.Format = DataFormats.GetFormat(DataFormats.UnicodeText)

        RichTextBox1.Paste(DataObjectFormats)
    End Sub
    ''' <summary>
    ''' Clearing empties the document and raises TextChanged, and so IsDirtyChanged, while that
    ''' handler is attached.
    ''' </summary>
    Private Sub Clear1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Clear1.Click
        RichTextBox1.Clear()
    End Sub
    Private Sub SelectAll1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles SelectAll2.Click, SelectAll1.Click
        RichTextBox1.SelectAll()
    End Sub

    Private Sub Undo1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Undo1.Click, Undo2.Click, Undo3.Click
        RichTextBox1.Undo()
    End Sub

    Private Sub Redo1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Redo1.Click, Redo2.Click, Redo3.Click
        RichTextBox1.Redo()
    End Sub

#End Region

#Region "Printing"

    ''' <summary>
    ''' Character index where the next page begins, shared by BeginPrint, PrintPage and EndPrint
    ''' during one print job.
    ''' </summary>
    Private m_nFirstCharOnPage As Integer

    ''' <summary>
    ''' Resets the offset so each run starts at the first character; a preview followed by Print is
    ''' a second job that needs this reset.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        m_nFirstCharOnPage = 0
    End Sub

    ''' <summary>
    ''' Draws the margin box, then lets FormatRange lay out text from m_nFirstCharOnPage onto the
    ''' page; its return value becomes the start of the next page. Example: with 5000 characters and
    ''' a first page that ends at index 1800, 1800 is stored, it is below TextLength, and another
    ''' page is requested.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Try
            e.Graphics.DrawRectangle(Pens.Blue, e.MarginBounds)
            m_nFirstCharOnPage = RichTextBox1.FormatRange(False, e, m_nFirstCharOnPage, RichTextBox1.TextLength)
            If (m_nFirstCharOnPage < RichTextBox1.TextLength) Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub

    ''' <summary>
    ''' FormatRangeDone runs once after the last page, matching the FormatRange calls made during
    ''' the job.
    ''' </summary>
    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        Try
            RichTextBox1.FormatRangeDone()
        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub

#End Region
#Region "jcbFormatting and other "

    ''' <summary>
    ''' Builds a font from the toolbar state: the family from FontName, the size from FontSize, and
    ''' Bold, Italic and Underline combined as flags from their checked states. Callers use it when
    ''' the selection spans several fonts and SelectionFont is Nothing. If the commands cannot be
    ''' read or the font cannot be created, the error is logged and Nothing is returned.
    ''' </summary>
    Private Function CreateFont() As System.Drawing.Font
        Try

            Dim ff As FontFamily = CType(uiCommandManager1.Commands("FontName").ControlValue, FontFamily)
            Dim pts As Single = CType(uiCommandManager1.Commands("FontSize").ControlValue, Single)
            Dim fs As FontStyle = FontStyle.Regular
            If uiCommandManager1.Commands("FontBold").IsChecked Then fs = fs Or System.Drawing.FontStyle.Bold
            If uiCommandManager1.Commands("FontItalic").IsChecked Then fs = fs Or System.Drawing.FontStyle.Italic
            If uiCommandManager1.Commands("FontUnderline").IsChecked Then fs = fs Or System.Drawing.FontStyle.Underline
            ' An empty size combo converts to 0, so an 8.25-point font is built when no size has
            ' been chosen.
            If pts = 0 Then pts = 8.25F
            Return New System.Drawing.Font(ff, pts, fs)

        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills the size combo with 8 to 12 in steps of 1 and then 14 to 32 in steps of 2, fifteen
    ''' values in all, and selects the first one (8). The values are stored as Single so that
    ''' SelectionChanged can select them by a SizeInPoints value.
    ''' </summary>
    Private Sub PopulateFontSizeCombo()
        Try
            Dim cbo As UIComboBox = uiCommandManager1.Commands("FontSize").GetUIComboBox()
            Dim item As UIComboBoxItem
            For n As Integer = 8 To 12
                item = New UIComboBoxItem(CType(n, Single))
                cbo.Items.Add(item)
            Next
            For n As Integer = 14 To 32 Step 2
                item = New UIComboBoxItem(CType(n, Single))
                cbo.Items.Add(item)
            Next
            cbo.SelectedIndex = 0
        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a value picked in a toolbar control to the selection. A new font name keeps the
    ''' current size and style, and with a mixed-font selection the whole font comes from CreateFont
    ''' instead. A new size keeps the family and style but does nothing on a mixed-font selection.
    ''' </summary>
    Private Sub uiCommandManager1_CommandControlValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles uiCommandManager1.CommandControlValueChanged

        Try
            Select Case e.Command.Key
                Case "FontName"
                    If (Not RichTextBox1.SelectionFont Is Nothing) Then
                        Dim ff As FontFamily = CType(e.Command.ControlValue, FontFamily)
                        Dim f As New Font(ff, RichTextBox1.SelectionFont.Size, RichTextBox1.SelectionFont.Style)
                        RichTextBox1.SelectionFont = f
                    Else
                        RichTextBox1.SelectionFont = CreateFont()
                    End If
                Case "FontSize"
                    If (Not RichTextBox1.SelectionFont Is Nothing) Then
                        Dim fsize As Single = CType(e.Command.ControlValue, Single)
                        Dim f As New Font(RichTextBox1.SelectionFont.FontFamily, fsize, RichTextBox1.SelectionFont.Style)
                        RichTextBox1.SelectionFont = f
                    End If
                Case "FontColor"
                    RichTextBox1.SelectionColor = CType(e.Command.ControlValue, Color)
            End Select
        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try

    End Sub


    ''' <summary>
    ''' On hover, rebuilds the Undo and Redo tooltips from the control's current undo and redo
    ''' action names.
    ''' </summary>
    Private Sub uiCommandManager1_CommandMouseHover(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles uiCommandManager1.CommandMouseHover

        Try

            Select Case e.Command.Key
                Case "Undo"
                    e.Command.ToolTipText = "Undo " + RichTextBox1.UndoActionName
                Case "Redo"
                    e.Command.ToolTipText = "Redo " + RichTextBox1.RedoActionName
            End Select

        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try

    End Sub

    ''' <summary>
    ''' Raises IsDirtyChanged on each character key press on top of the TextChanged handler, so one
    ''' typed character usually raises the event twice.
    ''' </summary>
    Private Sub RichTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RichTextBox1.KeyPress

        Try
            RaiseEvent IsDirtyChanged(Me, New EventArgs)

        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try


    End Sub

    ''' <summary>
    ''' Attached in the Load handler and detached during recolouring, so colouring passes do not
    ''' report the document as edited.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            RaiseEvent IsDirtyChanged(Me, New EventArgs)

        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try


    End Sub

    ''' <summary>
    ''' For Ctrl+Z, first undoes in a loop every top undo step named "Unknown", with
    ''' SelectionChanged detached for each step so the toolbar is not resynced per step. e.Handled
    ''' stays False, so the control still handles Ctrl+Z itself afterwards. Ctrl+V and Shift+Insert
    ''' are taken over by HighLightText and marked handled, so the control's own paste does not run
    ''' as well.
    ''' </summary>
    Private Sub richTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.Control AndAlso e.KeyCode = Keys.Z Then
            While RichTextBox1.CanUndo AndAlso (RichTextBox1.UndoActionName.Equals("Unknown"))
                RemoveHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
                RichTextBox1.Undo()
                AddHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
            End While
        ElseIf (e.Control AndAlso e.KeyCode = Keys.V) Then
            HighLightText()
            e.Handled = True
        ElseIf (e.Shift AndAlso e.KeyCode = Keys.Insert) Then
            HighLightText()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Pastes clipboard text without formatting, then recolours every line from the keyword table
    ''' (ColorAllLines); with no keywords the text keeps its colours.
    ''' </summary>
    Private Sub HighLightText()
        Dim df As DataFormats.Format

        df = DataFormats.GetFormat(DataFormats.Text)

        ' Text format drops RTF formatting.
        RichTextBox1.Paste(df)
        ' Read after the paste, so this is the caret just past the pasted text. ColorAllLines
        ' moves the selection, and Select then puts the caret back here with nothing selected.
        Dim nCaret As Integer = RichTextBox1.SelectionStart

        If Words.Rows.Count > 0 Then ColorAllLines()

        RichTextBox1.Select(nCaret, 0)
    End Sub
    ''' <summary>
    ''' Brings command states in line with the caret. Undo and Redo follow CanUndo and CanRedo, the
    ''' Paste items follow whether the clipboard holds text, and Copy and Cut follow whether
    ''' anything is selected; alignment, bullets and the font controls then follow the selection's
    ''' formatting.
    ''' </summary>
    Private Sub RichTextBox1_SelectionChanged( _
                ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            uiCommandManager1.Commands("Undo").IsEnabled = RichTextBox1.CanUndo
            uiCommandManager1.Commands("Redo").IsEnabled = RichTextBox1.CanRedo

            Dim fontPicker As UIFontPicker
            Dim fontSize As UIComboBox

            Dim ff As DataFormats.Format = DataFormats.GetFormat(DataFormats.Text)

            ' Enable/disable context menu appropriately
            uiCommandManager1.Commands("Paste").IsEnabled = RichTextBox1.CanPaste(ff)
            uiCommandManager1.Commands("PasteUnformatted").IsEnabled = RichTextBox1.CanPaste(ff)

            uiCommandManager1.Commands("Copy").IsEnabled = RichTextBox1.SelectedText.Length > 0
            uiCommandManager1.Commands("Cut").IsEnabled = RichTextBox1.SelectedText.Length > 0

            ' Synchronize toolbar with current style
            uiCommandManager1.Commands("AlignLeft").IsChecked = False
            uiCommandManager1.Commands("AlignCenter").IsChecked = False
            uiCommandManager1.Commands("AlignRight").IsChecked = False

            ' All three alignment buttons were cleared just above, so after this only the button
            ' matching the current alignment is checked.
            Select Case RichTextBox1.SelectionAlignment
                Case HorizontalAlignment.Left
                    uiCommandManager1.Commands("AlignLeft").IsChecked = True
                Case HorizontalAlignment.Right
                    uiCommandManager1.Commands("AlignRight").IsChecked = True
                Case HorizontalAlignment.Center
                    uiCommandManager1.Commands("AlignCenter").IsChecked = True
            End Select

            uiCommandManager1.Commands("Bullets").IsChecked = RichTextBox1.SelectionBullet

            fontPicker = uiCommandManager1.Commands("FontName").GetUIFontPicker
            fontSize = uiCommandManager1.Commands("FontSize").GetUIComboBox

            ' SelectionFont is Nothing when the selection spans more than one font; the font
            ' controls are then blanked instead of showing one of those fonts.
            If (Not RichTextBox1.SelectionFont Is Nothing) Then
                fontPicker.SelectedValue = RichTextBox1.SelectionFont.FontFamily

                Dim pts As Single = RichTextBox1.SelectionFont.SizeInPoints
                Dim cmb As UIComboBox
                cmb = uiCommandManager1.Commands("FontSize").GetUIComboBox
                ' Selecting by value finds an entry only for one of the fifteen listed sizes. For
                ' any other size, such as 13, no item is selected and the number is written into
                ' the combo's text; cmb comes from the same command as fontSize.
                fontSize.SelectedValue = pts

                If cmb.SelectedItem Is Nothing Then fontSize.Text = pts.ToString()

                uiCommandManager1.Commands("FontBold").IsChecked = RichTextBox1.SelectionFont.Bold
                uiCommandManager1.Commands("FontItalic").IsChecked = RichTextBox1.SelectionFont.Italic
                uiCommandManager1.Commands("FontUnderline").IsChecked = _
                    RichTextBox1.SelectionFont.Underline
                uiCommandManager1.Commands("FontStrikeThru").IsChecked = _
                    RichTextBox1.SelectionFont.Strikeout
            Else
                fontPicker.Text = ""
                fontSize.Text = ""
            End If


        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Handles clicks on the formatting command bar by command key. Keys without a Case do nothing,
    ''' and so do FontSize and FontName, whose changes arrive through CommandControlValueChanged.
    ''' </summary>
    Private Sub jcbFormatting_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles jcbFormatting.CommandClick

        Try
            Select Case e.Command.Key
                Case "Print"
                    ' Margins are in hundredths of an inch, so this sets a quarter inch at the top
                    ' and left and half an inch at the right and bottom before the setup dialog
                    ' opens. The job prints only if both the setup dialog and the preview dialog
                    ' return OK.
                    PageSetupDialog1.PageSettings.Margins.Top = 25
                    PageSetupDialog1.PageSettings.Margins.Left = 25
                    PageSetupDialog1.PageSettings.Margins.Right = 50
                    PageSetupDialog1.PageSettings.Margins.Bottom = 50
                    If PageSetupDialog1.ShowDialog() = DialogResult.OK Then
                        If (PrintPreviewDialog1.ShowDialog() = DialogResult.OK) Then
                            PrintDocument1.Print()
                        End If
                    End If

                Case "Page Setup"
                    PageSetupDialog1.ShowDialog()

                Case "Print Preview"
                    If (PrintPreviewDialog1.ShowDialog() = DialogResult.OK) Then
                        PrintDocument1.Print()
                    End If


                Case "Find"
                    ' Each click opens a new modeless find window bound to this editor's
                    ' RichTextBox.
                    Dim oFindRTF As New frmRTFFind
                    oFindRTF.RichTextBox = RichTextBox1
                    oFindRTF.Show()


                Case "Undo"
                    ' After the undo, the Undo command stays enabled only if more undo steps
                    ' remain; Redo below works the same way.
                    RichTextBox1.Undo()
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
                    RichTextBox1.SelectionColor = CType(e.Command.ControlValue, Color)

                Case "FontSize"

                Case "FontName"

                Case "Font"
                    ' The dialog starts from the selection's font, which is Nothing for a
                    ' mixed-font selection.
                    Dim fontDlg As New FontDialog
                    fontDlg.Font = RichTextBox1.SelectionFont
                    If fontDlg.ShowDialog() = DialogResult.OK Then
                        RichTextBox1.SelectionFont = fontDlg.Font
                    End If

                ' With a mixed-font selection the whole font is rebuilt from the toolbar by
                ' CreateFont. Otherwise the style is ORed with Bold when the command is checked
                ' and XORed when it is unchecked; for example, Bold|Italic XOR Bold leaves Italic,
                ' so only the bold flag is removed. The Italic, Underline and Strikethru cases
                ' follow the same pattern.
                Case "FontBold"
                    If RichTextBox1.SelectionFont Is Nothing Then
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim f As System.Drawing.Font = RichTextBox1.SelectionFont
                        Dim fs As FontStyle = f.Style
                        If e.Command.IsChecked Then
                            fs = fs Or System.Drawing.FontStyle.Bold
                        Else
                            fs = fs Xor System.Drawing.FontStyle.Bold
                        End If
                        RichTextBox1.SelectionFont = New Font(f.FontFamily, f.Size, fs)
                    End If
                Case "FontItalic"
                    If RichTextBox1.SelectionFont Is Nothing Then
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim f As System.Drawing.Font = RichTextBox1.SelectionFont
                        Dim fs As FontStyle = f.Style
                        If e.Command.IsChecked Then
                            fs = fs Or System.Drawing.FontStyle.Italic
                        Else
                            fs = fs Xor System.Drawing.FontStyle.Italic
                        End If
                        RichTextBox1.SelectionFont = New Font(f.FontFamily, f.Size, fs)
                    End If

                Case "FontUnderline"
                    If RichTextBox1.SelectionFont Is Nothing Then
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim f As System.Drawing.Font = RichTextBox1.SelectionFont
                        Dim fs As FontStyle = f.Style
                        If e.Command.IsChecked Then
                            fs = fs Or System.Drawing.FontStyle.Underline
                        Else
                            fs = fs Xor System.Drawing.FontStyle.Underline
                        End If
                        RichTextBox1.SelectionFont = New Font(f.FontFamily, f.Size, fs)
                    End If

                Case "FontStrikethru"
                    If RichTextBox1.SelectionFont Is Nothing Then
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim f As System.Drawing.Font = RichTextBox1.SelectionFont
                        Dim fs As FontStyle = f.Style
                        If e.Command.IsChecked Then
                            fs = fs Or System.Drawing.FontStyle.Strikeout
                        Else
                            fs = fs Xor System.Drawing.FontStyle.Strikeout
                        End If
                        RichTextBox1.SelectionFont = New Font(f.FontFamily, f.Size, fs)
                    End If
                ' Sets the alignment of the selected paragraphs and unchecks the other two
                ' buttons, so the three buttons act as a group.
                Case "AlignLeft"
                    RichTextBox1.SelectionAlignment = HorizontalAlignment.Left
                    uiCommandManager1.Commands("AlignRight").IsChecked = False
                    uiCommandManager1.Commands("AlignCenter").IsChecked = False
                Case "AlignCenter"
                    RichTextBox1.SelectionAlignment = HorizontalAlignment.Center
                    uiCommandManager1.Commands("AlignRight").IsChecked = False
                    uiCommandManager1.Commands("AlignLeft").IsChecked = False
                Case "AlignRight"
                    RichTextBox1.SelectionAlignment = HorizontalAlignment.Right
                    uiCommandManager1.Commands("AlignLeft").IsChecked = False
                    uiCommandManager1.Commands("AlignCenter").IsChecked = False
                Case "Bullets"
                    ' Bullets for the selected paragraphs follow the command's checked state.
                    RichTextBox1.SelectionBullet = e.Command.IsChecked


                Case "FormattingBar"
                    ' Opens or closes the formatting bar to match the FormattingBar command's
                    ' checked state.
                    If e.Command.IsChecked Then
                        jcbFormatting.Open()
                    Else
                        jcbFormatting.Close()
                    End If


            End Select
        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub

#End Region

End Class
