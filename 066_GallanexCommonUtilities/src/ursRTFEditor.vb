' A user control that wraps a rich text box with a Janus command-bar toolbar and context menu. The
' toolbar and menu handle formatting, clipboard, undo, find and printing, and the control can also
' colour keywords. Keywords live in the Words table, which AddKeyWord or AddKeywordsSQL fill, and
' ColorLineNumber applies them one line at a time, called by ColorAllLines for each line. Pasting
' with Ctrl+V or Shift+Insert recolours all lines when the table has any rows. The
' SelectionChanged and TextChanged handlers are attached from code, so colouring can detach them
' while it moves the selection, and ColorLineNumber attaches them again when it finishes. The
' toolbar follows the selection through RichTextBox1_SelectionChanged, toolbar clicks and value
' changes write back to the selection, and printing walks through the text page by page with
' FormatRange.
Imports System.IO
Imports System.Drawing.Printing
Public Class ursRTFEditor
    Private Enum EditMessages
        LineIndex = &HBB
        LineFromChar = &HC9
        GetFirstVisibleLine = &HCE
        CharFromPos = &HD7
        PosFromChar = 1062
    End Enum

    ''' <summary>
    ''' Raised on every key press, and on every TextChanged while that handler is attached, not only
    ''' when a clean or dirty state flips. The control keeps no dirty flag of its own, so listeners
    ''' decide what a change means.
    ''' </summary>
    Public Event IsDirtyChanged As EventHandler

    ''' <summary>
    ''' Adds one word and its colour to Words, storing the colour by its Name so ColorLineNumber can
    ''' rebuild it with Color.FromName. Word is the primary key, so a second add of the same word
    ''' raises a constraint error that the empty Catch swallows, and the first colour wins. No
    ''' return type is declared, so callers get Nothing back.
    ''' </summary>
    Public Function AddKeyWord(ByVal strKW As String, ByVal strcolor As System.Drawing.Color)

        'Add a keyword to the table
        Dim row As DataRow = Words.NewRow()
        row("Word") = strKW
        ' Nothing passed for a Color structure arrives as the default Color, which compares equal
        ' to Nothing here and so selects blue.
        If strcolor = Nothing Then
            row("Color") = Color.Blue.Name
        Else
            row("Color") = strcolor.Name
        End If

        Try

            Words.Rows.Add(row)


        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Loads the SQL reserved words, all in upper case and all with the default blue. Calling it
    ''' again adds nothing new, because AddKeyWord drops duplicates. Lower-case text still matches
    ''' these rows in the default mode because of the table's lookup rule, described in
    ''' ColorLineNumber.
    ''' </summary>
    Public Function AddKeywordsSQL()
        'Add keywords to the table


        AddKeyWord("ADD", Nothing)
        AddKeyWord("ALL", Nothing)
        AddKeyWord("ALTER", Nothing)
        AddKeyWord("AND", Nothing)
        AddKeyWord("ANY", Nothing)
        AddKeyWord("AS", Nothing)
        AddKeyWord("ASC", Nothing)
        AddKeyWord("AUTHORIZATION", Nothing)
        AddKeyWord("BACKUP", Nothing)
        AddKeyWord("BEGIN", Nothing)
        AddKeyWord("BETWEEN", Nothing)
        AddKeyWord("BREAK", Nothing)
        AddKeyWord("BROWSE", Nothing)
        AddKeyWord("BULK", Nothing)
        AddKeyWord("BY", Nothing)
        AddKeyWord("CASCADE", Nothing)
        AddKeyWord("CASE", Nothing)
        AddKeyWord("CHECK", Nothing)
        AddKeyWord("CHECKPOINT", Nothing)
        AddKeyWord("CLOSE", Nothing)
        AddKeyWord("CLUSTERED", Nothing)
        AddKeyWord("COALESCE", Nothing)
        AddKeyWord("COLLATE", Nothing)
        AddKeyWord("COLUMN", Nothing)
        AddKeyWord("COMMIT", Nothing)
        AddKeyWord("COMPUTE", Nothing)
        AddKeyWord("CONSTRAINT", Nothing)
        AddKeyWord("CONTAINS", Nothing)
        AddKeyWord("CONTAINSTABLE", Nothing)
        AddKeyWord("CONTINUE", Nothing)
        AddKeyWord("CONVERT", Nothing)
        AddKeyWord("CREATE", Nothing)
        AddKeyWord("CROSS", Nothing)
        AddKeyWord("CURRENT", Nothing)
        AddKeyWord("CURRENT_DATE", Nothing)
        AddKeyWord("CURRENT_TIME", Nothing)
        AddKeyWord("CURRENT_TIMESTAMP", Nothing)
        AddKeyWord("CURRENT_USER", Nothing)
        AddKeyWord("CURSOR", Nothing)
        AddKeyWord("DATABASE", Nothing)
        AddKeyWord("DBCC", Nothing)
        AddKeyWord("DEALLOCATE", Nothing)
        AddKeyWord("DECLARE", Nothing)
        AddKeyWord("DEFAULT", Nothing)
        AddKeyWord("DELETE", Nothing)
        AddKeyWord("DENY", Nothing)
        AddKeyWord("DESC", Nothing)
        AddKeyWord("DISK", Nothing)
        AddKeyWord("DISTINCT", Nothing)
        AddKeyWord("DISTRIBUTED", Nothing)
        AddKeyWord("DOUBLE", Nothing)
        AddKeyWord("DROP", Nothing)
        AddKeyWord("DUMMY", Nothing)
        AddKeyWord("DUMP", Nothing)
        AddKeyWord("ELSE", Nothing)
        AddKeyWord("END", Nothing)
        AddKeyWord("ERRLVL", Nothing)
        AddKeyWord("ESCAPE", Nothing)
        AddKeyWord("EXCEPT", Nothing)
        AddKeyWord("EXEC", Nothing)
        AddKeyWord("EXECUTE", Nothing)
        AddKeyWord("EXISTS", Nothing)
        AddKeyWord("EXIT", Nothing)
        AddKeyWord("FETCH", Nothing)
        AddKeyWord("FILE", Nothing)
        AddKeyWord("FILLFACTOR", Nothing)
        AddKeyWord("FOR", Nothing)
        AddKeyWord("FOREIGN", Nothing)
        AddKeyWord("FREETEXT", Nothing)
        AddKeyWord("FREETEXTTABLE", Nothing)
        AddKeyWord("FROM", Nothing)
        AddKeyWord("FULL", Nothing)
        AddKeyWord("FUNCTION", Nothing)
        AddKeyWord("GOTO", Nothing)
        AddKeyWord("GRANT", Nothing)
        AddKeyWord("GROUP", Nothing)
        AddKeyWord("HAVING", Nothing)
        AddKeyWord("HOLDLOCK", Nothing)
        AddKeyWord("IDENTITY", Nothing)
        AddKeyWord("IDENTITY_INSERT", Nothing)
        AddKeyWord("IDENTITYCOL", Nothing)
        AddKeyWord("IF", Nothing)
        AddKeyWord("IN", Nothing)
        AddKeyWord("INDEX", Nothing)
        AddKeyWord("INNER", Nothing)
        AddKeyWord("INSERT", Nothing)
        AddKeyWord("INTERSECT", Nothing)
        AddKeyWord("INTO", Nothing)
        AddKeyWord("IS", Nothing)
        AddKeyWord("JOIN", Nothing)
        AddKeyWord("KEY", Nothing)
        AddKeyWord("KILL", Nothing)
        AddKeyWord("LEFT", Nothing)
        AddKeyWord("LIKE", Nothing)
        AddKeyWord("LINENO", Nothing)
        AddKeyWord("LOAD", Nothing)
        AddKeyWord("NATIONAL", Nothing)
        AddKeyWord("NOCHECK", Nothing)
        AddKeyWord("NONCLUSTERED", Nothing)
        AddKeyWord("NOT", Nothing)
        AddKeyWord("NULL", Nothing)
        AddKeyWord("NULLIF", Nothing)
        AddKeyWord("OF", Nothing)
        AddKeyWord("OFF", Nothing)
        AddKeyWord("OFFSETS", Nothing)
        AddKeyWord("ON", Nothing)
        AddKeyWord("OPEN", Nothing)
        AddKeyWord("OPENDATASOURCE", Nothing)
        AddKeyWord("OPENQUERY", Nothing)
        AddKeyWord("OPENROWSET", Nothing)
        AddKeyWord("OPENXML", Nothing)
        AddKeyWord("OPTION", Nothing)
        AddKeyWord("OR", Nothing)
        AddKeyWord("ORDER", Nothing)
        AddKeyWord("OUTER", Nothing)
        AddKeyWord("OVER", Nothing)
        AddKeyWord("PERCENT", Nothing)
        AddKeyWord("PLAN", Nothing)
        AddKeyWord("PRECISION", Nothing)
        AddKeyWord("PRIMARY", Nothing)
        AddKeyWord("PRINT", Nothing)
        AddKeyWord("PROC", Nothing)
        AddKeyWord("PROCEDURE", Nothing)
        AddKeyWord("PUBLIC", Nothing)
        AddKeyWord("RAISERROR", Nothing)
        AddKeyWord("READ", Nothing)
        AddKeyWord("READTEXT", Nothing)
        AddKeyWord("RECONFIGURE", Nothing)
        AddKeyWord("REFERENCES", Nothing)
        AddKeyWord("REPLICATION", Nothing)
        AddKeyWord("RESTORE", Nothing)
        AddKeyWord("RESTRICT", Nothing)
        AddKeyWord("RETURN", Nothing)
        AddKeyWord("REVOKE", Nothing)
        AddKeyWord("RIGHT", Nothing)
        AddKeyWord("ROLLBACK", Nothing)
        AddKeyWord("ROWCOUNT", Nothing)
        AddKeyWord("ROWGUIDCOL", Nothing)
        AddKeyWord("RULE", Nothing)
        AddKeyWord("SAVE", Nothing)
        AddKeyWord("SCHEMA", Nothing)
        AddKeyWord("SELECT", Nothing)
        AddKeyWord("SESSION_USER", Nothing)
        AddKeyWord("SET", Nothing)
        AddKeyWord("SETUSER", Nothing)
        AddKeyWord("SHUTDOWN", Nothing)
        AddKeyWord("SOME", Nothing)
        AddKeyWord("STATISTICS", Nothing)
        AddKeyWord("SYSTEM_USER", Nothing)
        AddKeyWord("TABLE", Nothing)
        AddKeyWord("TEXTSIZE", Nothing)
        AddKeyWord("THEN", Nothing)
        AddKeyWord("TO", Nothing)
        AddKeyWord("TOP", Nothing)
        AddKeyWord("TRAN", Nothing)
        AddKeyWord("TRANSACTION", Nothing)
        AddKeyWord("TRIGGER", Nothing)
        AddKeyWord("TRUNCATE", Nothing)
        AddKeyWord("TSEQUAL", Nothing)
        AddKeyWord("UNION", Nothing)
        AddKeyWord("UNIQUE", Nothing)
        AddKeyWord("UPDATE", Nothing)
        AddKeyWord("UPDATETEXT", Nothing)
        AddKeyWord("USE", Nothing)
        AddKeyWord("USER", Nothing)
        AddKeyWord("VALUES", Nothing)
        AddKeyWord("VARYING", Nothing)
        AddKeyWord("VIEW", Nothing)
        AddKeyWord("WAITFOR", Nothing)
        AddKeyWord("WHEN", Nothing)
        AddKeyWord("WHERE", Nothing)
        AddKeyWord("WHILE", Nothing)
        AddKeyWord("WITH", Nothing)
        AddKeyWord("WRITETEXT", Nothing)

    End Function
    ''' <summary>
    ''' Read only by ColorLineNumber. Changing it does not recolour text that is already coloured,
    ''' so ColorAllLines must run afterwards for the new rule to show.
    ''' </summary>
    Private _SyntaxHighlight_CaseSensitive As Boolean = False
    Public Property CaseSensitive() As Boolean
        Get
            Return _SyntaxHighlight_CaseSensitive
        End Get
        Set(ByVal Value As Boolean)
            _SyntaxHighlight_CaseSensitive = Value

        End Set
    End Property

    ''' <summary>
    ''' Straight pass-through to the box: setting it replaces both content and formatting. TextASC
    ''' below exposes the same content without formatting, and setting that drops all formatting.
    ''' </summary>
    Public Property TextRTF() As String
        Get
            Return RichTextBox1.Rtf
        End Get
        Set(ByVal Value As String)
            RichTextBox1.Rtf = Value
        End Set
    End Property
    Public Property TextASC() As String
        Get
            Return RichTextBox1.Text
        End Get
        Set(ByVal Value As String)
            RichTextBox1.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Keyword table. Column 0, "Word", is made the primary key in New so that Rows.Contains and
    ''' Rows.Find can look words up, and column 1, "Color", holds a colour name. DataTable
    ''' comparisons ignore case by default, so a lower-case word finds its upper-case row.
    ''' </summary>
    Private Words As New DataTable
    Public Property BackGroundColor() As Color
        Get
            Return RichTextBox1.BackColor
        End Get
        Set(ByVal Value As Color)
            RichTextBox1.BackColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Recolours every line in order, passing each line's first character index to ColorLineNumber.
    ''' </summary>
    Public Sub ColorAllLines()

        Dim i As Integer = 0
        ' Lines is read once here; colouring changes only colours, not text, so the count stays
        ' valid through the loop.
        Dim atline As Integer = RichTextBox1.Lines.Length
        Dim lStart As Integer = 0

        ' i is still 0 at this point, so only an empty box with no lines leaves early, before any
        ' handler is touched.
        If i = 0 And atline = 0 Then

            Exit Sub

        End If

        ' Colouring moves the selection and changes formatting. While attached, these handlers
        ' would refresh the toolbar and raise IsDirtyChanged for every word; ColorLineNumber
        ' attaches them again after each line.
        RemoveHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
        RemoveHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged
        Do While (i < atline)
            'color line
            lStart = RichTextBox1.GetFirstCharIndexFromLine(i)
            ColorLineNumber(i, lStart)

            i = i + 1
        Loop
    End Sub
    ''' <summary>
    ''' Colours one line word by word. The line is split on single spaces, each piece is selected at
    ''' lStart with its own length, and lStart then moves on by the piece length plus one for the
    ''' space. Keywords take their table colour and every other piece is set to black, so colours
    ''' set by hand on that line are lost. Example: a line "select  x" starting at index 40 splits
    ''' into "select", "" and "x"; "select" is selected at 40 for 6, the empty piece at 47 for 0,
    ''' and "x" at 48, so a double space keeps the offsets right.
    ''' </summary>
    Public Sub ColorLineNumber(ByVal LineIndex As Integer, ByVal lStart As Integer)
        Dim strTaken As [String]()
        Dim selRow As DataRow

        ' These handlers are detached here and attached again at the end.
        RemoveHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
        RemoveHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged

        Dim numSaveStart As Integer = 0
        ' Holds the caret position before colouring, despite its name; it is restored at the end
        ' so typing continues where it was.
        Dim numSaveLength As Integer = RichTextBox1.SelectionStart


        ' In case-sensitive mode the text keeps its case; otherwise it is lowered before lookup.
        If CaseSensitive Then
            strTaken = Split(RichTextBox1.Lines(LineIndex).ToString(), " ")

        Else
            strTaken = Split(RichTextBox1.Lines(LineIndex).ToLower(), " ")

        End If

        ' Words joined to punctuation, such as "FROM,", or separated by tabs, come through as
        ' single pieces and match no keyword.
        For Each KeyWord As String In strTaken


            'color keywords in blue
            RichTextBox1.SelectionStart = lStart
            RichTextBox1.SelectionLength = KeyWord.Length

            ' Contains and Find on the primary key follow the table's case rule, which ignores
            ' case by default, so "from" finds the "FROM" row.
            If Words.Rows.Contains(KeyWord) Then
                selRow = Words.Rows.Find(KeyWord)
                'Allow Lower Case Colorization in Case Insensitive mode
                If ((Not CaseSensitive) Or (CaseSensitive And selRow("Word") = KeyWord)) Then 'CASE CINSENSTIVE and CAES SENSITIVE
                    ' Because the lookup ignores case, case-sensitive mode compares the stored
                    ' word with the piece itself, using binary (exact-case) comparison unless the
                    ' project sets otherwise. "FROM" is coloured but "From" is not, and a piece
                    ' that fails this check keeps whatever colour it already had instead of
                    ' turning black.
                    RichTextBox1.SelectionColor = Color.FromName(CType(selRow("Color"), String))
                End If

            Else
                ' Non-keywords are set to black on purpose, so a word that stops being a keyword
                ' after an edit loses its old colour.
                RichTextBox1.SelectionColor = Color.Black

            End If

            '+1 = space size
            lStart = lStart + (KeyWord.Length + 1)

        Next
        ' The caret goes back with zero length, and the insertion colour is reset to black, so
        ' text typed next is not keyword-coloured.
        RichTextBox1.SelectionStart = numSaveLength
        RichTextBox1.SelectionLength = 0
        RichTextBox1.SelectionColor = Color.Black

        ' This re-attaches the handlers that this method and ColorAllLines removed. RemoveHandler
        ' does nothing when a handler is not attached, so after each call each handler is attached
        ' exactly once.
        AddHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
        AddHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged

    End Sub


    ''' <summary>
    ''' Shows or hides the whole top rebar that holds the command bars.
    ''' </summary>
    Public Property ToolbarVisible() As Boolean
        Get
            Return Me.TopRebarRTFEditor.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.TopRebarRTFEditor.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and moves the dock position of the command bar keyed "Formatting"; that key must exist
    ''' in UiCommandManager1.
    ''' </summary>
    Public Property ToolbarPostion() As Janus.Windows.UI.CommandBars.BarsDockStyle
        Get
            Return Me.UiCommandManager1.CommandBars.Item("Formatting").DockStyle
        End Get
        Set(ByVal Value As Janus.Windows.UI.CommandBars.BarsDockStyle)
            Me.UiCommandManager1.CommandBars.Item("Formatting").DockStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the Words schema once the designer controls exist.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        Words.Columns.Add("Word")
        ' The primary key goes on "Word" before "Color" is added; Rows.Find and Rows.Contains in
        ' ColorLineNumber need this key.
        Words.PrimaryKey = New DataColumn() {Words.Columns(0)}
        Words.Columns.Add("Color")

        Dim arNames() As String = {}

    End Sub

    ''' <summary>
    ''' Created here rather than by the designer; ursRTF_Load docks it into PanelRTF. Its
    ''' FormatRange and FormatRangeDone methods drive the print handlers below.
    ''' </summary>
    Friend WithEvents RichTextBox1 As RichTextBoxEx = New RichTextBoxEx


    ''' <summary>
    ''' Places the box, wires up the context menu and the handlers attached from code, and fills the
    ''' size combo. Any failure is logged, and the rest of the setup is skipped.
    ''' </summary>
    Private Sub ursRTF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            PanelRTF.Dock = DockStyle.Fill
            PanelRTF.BorderStyle = BorderStyle.None

            RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
            ' Keeps the selection visible while focus is on the toolbar or the Find window.
            RichTextBox1.HideSelection = False
            RichTextBox1.BorderStyle = BorderStyle.None


            Me.PanelRTF.Controls.Add(RichTextBox1)
            RichTextBox1.BorderStyle = BorderStyle.None

            UiCommandManager1.SetContextMenu(Me.RichTextBox1, Me.UiContextMenu1)

            ' Attached here rather than with Handles, so that ColorAllLines and ColorLineNumber
            ' can detach them while colouring.
            AddHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
            AddHandler RichTextBox1.TextChanged, AddressOf RichTextBox1_TextChanged

            AddHandler RichTextBox1.KeyDown, AddressOf richTextBox1_KeyDown
            PopulateFontSizeCombo()

        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a font from the toolbar's current family, size and bold, italic and underline states;
    ''' strikeout is not read. It is used when the selection has mixed fonts and SelectionFont is
    ''' Nothing. On any error it logs and returns Nothing, which callers assign to SelectionFont
    ''' unchanged.
    ''' </summary>
    Private Function CreateFont() As Font
        Try
            Dim f As FontFamily = CType(UiCommandManager1.Commands("FontName").ControlValue, FontFamily)
            Dim s As Single = CSng(UiCommandManager1.Commands("FontSize").ControlValue)
            Dim fs As FontStyle

            fs = FontStyle.Regular


            If UiCommandManager1.Commands("FontBold").IsChecked Then fs = fs Or FontStyle.Bold
            If UiCommandManager1.Commands("FontItalic").IsChecked Then fs = fs Or FontStyle.Italic
            If UiCommandManager1.Commands("FontUnderline").IsChecked Then fs = fs Or FontStyle.Underline

            ' A missing size value converts to 0, so 8.25 points is used instead.
            If s = 0 Then s = 8.25

            Return New Font(f, s, fs)
        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills the size list with 8 to 12 in steps of 1, then 14 to 32 in steps of 2, which gives 15
    ''' sizes in all. Sizes are stored as Single to match the SizeInPoints value written back in
    ''' RichTextBox1_SelectionChanged.
    ''' </summary>
    Private Sub PopulateFontSizeCombo()
        Try
            Dim uIComboBox1 As Janus.Windows.EditControls.UIComboBox = UiCommandManager1.Commands("FontSize").GetUIComboBox

            Dim i As Integer
            For i = 8 To 12
                uIComboBox1.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem(CType(i, Single)))
            Next
            For i = 14 To 32 Step 2
                uIComboBox1.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem(CType(i, Single)))
            Next

            ' Starts the list on its first entry, 8.
            uIComboBox1.SelectedIndex = 0
        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub

    ''' <summary>
    ''' Applies toolbar value changes to the selection.
    ''' </summary>
    Private Sub uiCommandManager1_CommandControlValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandControlValueChanged
        Try
            Dim key As String = e.Command.Key

            Select Case key
                Case "FontName"
                    If Not (IsNothing(RichTextBox1.SelectionFont)) Then
                        Dim ff As FontFamily = CType(e.Command.ControlValue, FontFamily)
                        ' The new font copies the selection's current size and style, so only the
                        ' family changes; FontSize below likewise changes only the size.
                        Dim n As New Font(ff, RichTextBox1.SelectionFont.Size, RichTextBox1.SelectionFont.Style)
                        RichTextBox1.SelectionFont = n
                    Else
                        ' A mixed selection has no single font, so the whole selection takes the
                        ' font built from the toolbar state.
                        RichTextBox1.SelectionFont = CreateFont()
                    End If
                Case "FontSize"
                    If Not (IsNothing(RichTextBox1.SelectionFont)) Then
                        Dim s As Single = CSng(e.Command.ControlValue)
                        Dim n As New Font(RichTextBox1.SelectionFont.FontFamily, s, RichTextBox1.SelectionFont.Style)
                        RichTextBox1.SelectionFont = n
                    Else
                        'Do not call CreateFont here or else all fonts will be size 8.25
                    End If
                Case "FontColor"
                    ' With nothing selected this sets the colour for text typed next.
                    RichTextBox1.SelectionColor = CType(e.Command.ControlValue, Color)
            End Select
        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub

    ''' <summary>
    ''' Tooltips are filled on hover, so they name the step Undo or Redo would act on at that
    ''' moment, for example "Undo Typing".
    ''' </summary>
    Private Sub uiCommandManager1_CommandMouseHover(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandMouseHover
        Try
            Select Case e.Command.Key
                Case "Undo"
                    e.Command.ToolTipText = "Undo " & RichTextBox1.UndoActionName
                Case "Redo"
                    e.Command.ToolTipText = "Redo " & RichTextBox1.RedoActionName
            End Select
        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub

    ''' <summary>
    ''' Attached with Handles, so unlike TextChanged it keeps raising IsDirtyChanged even while
    ''' colouring has detached the code-attached handlers.
    ''' </summary>
    Private Sub RichTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RichTextBox1.KeyPress
        Try
            RaiseEvent IsDirtyChanged(Me, New EventArgs)

        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub

    ''' <summary>
    ''' Attached and detached from code; see ursRTF_Load and ColorLineNumber.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RaiseEvent IsDirtyChanged(Me, New EventArgs)

        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub


    ''' <summary>
    ''' Intercepts the undo and paste keys before the box acts on them.
    ''' </summary>
    Private Sub richTextBox1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        'KeyChar, Ctrl + V erkennen
        If e.Control AndAlso (e.KeyCode = Keys.Z)

            ' Undo steps named "Unknown" are undone one after another until a named step is next
            ' or nothing is left, so one Ctrl+Z also takes back steps the box cannot name.
            ' SelectionChanged is detached around each Undo, so the toolbar is not refreshed for
            ' every step.
            While RichTextBox1.CanUndo AndAlso RichTextBox1.UndoActionName.Equals("Unknown")
                RemoveHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
                RichTextBox1.Undo()
                AddHandler RichTextBox1.SelectionChanged, AddressOf RichTextBox1_SelectionChanged
            End While

        ElseIf e.Control AndAlso (e.KeyCode = Keys.V) Then

            ' The paste goes through HighLightText as plain text, and Handled stops the box's own
            ' paste, so the text is not pasted twice.
            Me.HighLightText()
            e.Handled = True

        ElseIf e.Shift AndAlso e.KeyCode = Keys.Insert Then

            ' Shift+Insert is the other paste shortcut and takes the same route.
            Me.HighLightText()
            e.Handled = True

        End If

    End Sub 'richTextBox1_KeyDown

    ''' <summary>
    ''' Pastes the clipboard text without its formatting, then recolours keywords.
    ''' </summary>
    Private Sub HighLightText()

        Dim df As System.Windows.Forms.DataFormats.Format = DataFormats.GetFormat(DataFormats.Text)

        ' The Text format drops any rich formatting on the clipboard. After the paste, the caret
        ' sits at the end of the inserted text, which is read next.
        RichTextBox1.Paste(df)
        Dim caretPos As Integer = RichTextBox1.SelectionStart


        ' Every line is recoloured from the keyword table, so keywords keep their colour; with no
        ' keywords (the note and history editors) the text keeps its colours.
        If Words.Rows.Count > 0 Then ColorAllLines()
        ' The caret goes back to the end of the pasted text.
        RichTextBox1.[Select](caretPos, 0)

    End Sub


    ''' <summary>
    ''' Brings the toolbar in line with the current selection. Undo, Redo, Paste, Copy and Cut are
    ''' enabled from the box's state; the alignment, bullet and font-style buttons are checked to
    ''' match; and the font family and size are shown.
    ''' </summary>
    Private Sub RichTextBox1_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            UiCommandManager1.Commands("Undo").IsEnabled = RichTextBox1.CanUndo
            UiCommandManager1.Commands("Redo").IsEnabled = RichTextBox1.CanRedo

            Dim df As System.Windows.Forms.DataFormats.Format = DataFormats.GetFormat(DataFormats.Text)
            ' Both paste commands are enabled by whether plain text can be pasted.
            UiCommandManager1.Commands("Paste").IsEnabled = RichTextBox1.CanPaste(df)
            UiCommandManager1.Commands("PasteUnformatted").IsEnabled = RichTextBox1.CanPaste(df)
            UiCommandManager1.Commands("Copy").IsEnabled = RichTextBox1.SelectedText.Length > 0
            UiCommandManager1.Commands("Cut").IsEnabled = RichTextBox1.SelectedText.Length > 0

            ' All three are cleared first, so only the one matching the selection's alignment ends
            ' up checked.
            UiCommandManager1.Commands("AlignLeft").IsChecked = False
            UiCommandManager1.Commands("AlignCenter").IsChecked = False
            UiCommandManager1.Commands("AlignRight").IsChecked = False
            Select Case RichTextBox1.SelectionAlignment
                Case System.Windows.Forms.HorizontalAlignment.Left
                    UiCommandManager1.Commands("AlignLeft").IsChecked = True
                Case System.Windows.Forms.HorizontalAlignment.Right
                    UiCommandManager1.Commands("AlignRight").IsChecked = True
                Case System.Windows.Forms.HorizontalAlignment.Center
                    UiCommandManager1.Commands("AlignCenter").IsChecked = True
            End Select

            UiCommandManager1.Commands("Bullets").IsChecked = RichTextBox1.SelectionBullet

            Dim uIFontPicker1 As Janus.Windows.EditControls.UIFontPicker = UiCommandManager1.Commands("FontName").GetUIFontPicker
            Dim uIComboBox1 As Janus.Windows.EditControls.UIComboBox = UiCommandManager1.Commands("FontSize").GetUIComboBox

            ' SelectionFont is Nothing when the selection spans more than one font; the family and
            ' size boxes are then blanked rather than showing one font.
            If Not (IsNothing(RichTextBox1.SelectionFont)) Then
                uIFontPicker1.SelectedValue = CType(RichTextBox1.SelectionFont.FontFamily, FontFamily)
                Dim f As Single = RichTextBox1.SelectionFont.SizeInPoints
                ' uIComboBox2 is the same combo as uIComboBox1. If setting the value leaves no
                ' item selected, for example at 13 points, the number is written into the box text
                ' instead.
                Dim uIComboBox2 As Janus.Windows.EditControls.UIComboBox = UiCommandManager1.Commands("FontSize").GetUIComboBox
                uIComboBox1.SelectedValue = f
                If uIComboBox2.SelectedItem Is Nothing Then
                    uIComboBox1.Text = f.ToString
                End If
                UiCommandManager1.Commands("FontBold").IsChecked = RichTextBox1.SelectionFont.Bold
                UiCommandManager1.Commands("FontItalic").IsChecked = RichTextBox1.SelectionFont.Italic
                UiCommandManager1.Commands("FontUnderline").IsChecked = RichTextBox1.SelectionFont.Underline
                UiCommandManager1.Commands("FontStrikeThru").IsChecked = RichTextBox1.SelectionFont.Strikeout

            Else
                uIFontPicker1.Text = ""
                uIComboBox1.Text = ""
            End If
        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches toolbar and menu commands by their key.
    ''' </summary>
    Private Sub jcbFormatting_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles jcbFormatting.CommandClick
        Try
            Select Case e.Command.Key
                Case "Print"
                    ' Margins are in hundredths of an inch: a quarter inch at the top and left,
                    ' and half an inch at the right and bottom. Printing happens only if both the
                    ' page setup dialog and the preview dialog return OK.
                    Me.PageSetupDialog1.PageSettings.Margins.Top = 25
                    Me.PageSetupDialog1.PageSettings.Margins.Left = 25
                    Me.PageSetupDialog1.PageSettings.Margins.Right = 50
                    Me.PageSetupDialog1.PageSettings.Margins.Bottom = 50

                    If Me.PageSetupDialog1.ShowDialog = DialogResult.OK Then
                        If Me.PrintPreviewDialog1.ShowDialog = DialogResult.OK Then
                            Me.PrintDocument1.Print()
                        End If
                    End If
                Case "Page Setup"
                    Me.PageSetupDialog1.ShowDialog()

                Case "Print Preview"
                    If Me.PrintPreviewDialog1.ShowDialog = DialogResult.OK Then
                        Me.PrintDocument1.Print()
                    End If
                Case "Find"
                    ' Opened modeless and handed this box; each click opens another Find window.
                    Dim OpenForm As New frmRTFFind
                    OpenForm.RichTextBox = Me.RichTextBox1
                    OpenForm.Show()

                Case "Undo"
                    RichTextBox1.Undo()
                    ' After the step, the button is disabled if nothing more can be undone; Redo
                    ' below does the same for redo.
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
                ' Size and family changes are applied in CommandControlValueChanged instead.
                Case "FontSize"
                    'Do Nothing
                Case "FontName"
                    'Do Nothing

                Case "Font"
                    Dim dialog1 As New System.Windows.Forms.FontDialog
                    ' Seeded with the selection's font, which is Nothing for a mixed selection.
                    dialog1.Font = RichTextBox1.SelectionFont

                    If dialog1.ShowDialog = DialogResult.OK Then
                        RichTextBox1.SelectionFont = dialog1.Font
                    End If

                Case "FontBold"
                    If IsNothing(RichTextBox1.SelectionFont) Then
                        ' For a mixed selection, the font CreateFont builds from toolbar state
                        ' already includes the new Bold check, and it replaces every font in the
                        ' selection.
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim fnt As Font = RichTextBox1.SelectionFont
                        Dim fs As FontStyle = fnt.Style
                        ' Or sets the bit, while Xor flips it, which clears Bold when the font had
                        ' it. Example: Bold Or Italic, Xor Bold, leaves Italic. The italic and
                        ' underline cases below follow the same pattern.
                        If e.Command.IsChecked Then
                            fs = fs Or FontStyle.Bold
                        Else
                            fs = fs Xor FontStyle.Bold
                        End If
                        RichTextBox1.SelectionFont = New Font(fnt.FontFamily, fnt.Size, fs)
                    End If
                Case "FontItalic"
                    If IsNothing(RichTextBox1.SelectionFont) Then
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim fnt As Font = RichTextBox1.SelectionFont
                        Dim fs As FontStyle = fnt.Style
                        If e.Command.IsChecked Then
                            fs = fs Or FontStyle.Italic
                        Else
                            fs = fs Xor FontStyle.Italic
                        End If
                        RichTextBox1.SelectionFont = New Font(fnt.FontFamily, fnt.Size, fs)
                    End If
                Case "FontUnderline"
                    If IsNothing(RichTextBox1.SelectionFont) Then
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim fnt As Font = RichTextBox1.SelectionFont
                        Dim fs As FontStyle = fnt.Style
                        If e.Command.IsChecked Then
                            fs = fs Or FontStyle.Underline
                        Else
                            fs = fs Xor FontStyle.Underline
                        End If
                        RichTextBox1.SelectionFont = New Font(fnt.FontFamily, fnt.Size, fs)
                    End If

                Case "FontStrikethru"
                    If IsNothing(RichTextBox1.SelectionFont) Then
                        ' CreateFont does not read strikeout, so a mixed selection gets no
                        ' strikeout here.
                        RichTextBox1.SelectionFont = CreateFont()
                    Else
                        Dim fnt As Font = RichTextBox1.SelectionFont
                        Dim fs As FontStyle = fnt.Style
                        If e.Command.IsChecked Then
                            fs = fs Or FontStyle.Strikeout
                        Else
                            fs = fs Xor FontStyle.Strikeout
                        End If
                        RichTextBox1.SelectionFont = New Font(fnt.FontFamily, fnt.Size, fs)
                    End If

                Case "AlignLeft"
                    ' The box sets the alignment, and the other two buttons are unchecked by hand;
                    ' SelectionChanged rechecks them from the box's state on the next selection
                    ' move.
                    RichTextBox1.SelectionAlignment = HorizontalAlignment.Left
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
                    ' The command's check state is applied as it is, so the button works as a
                    ' toggle.
                    RichTextBox1.SelectionBullet = e.Command.IsChecked
                Case "FormattingBar"
                    If e.Command.IsChecked Then
                        ' Opens or closes the formatting command bar to match the check state.
                        jcbFormatting.Open()
                    Else
                        jcbFormatting.Close()
                    End If
            End Select
        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub

    ''' <summary>
    ''' Several command instances share each of these handlers and do the same action as the
    ''' matching toolbar key.
    ''' </summary>
    Private Sub Cut_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Cut1.Click, Cut2.Click, Cut3.Click
        RichTextBox1.Cut()
    End Sub

    Private Sub Copy_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Copy3.Click, Copy2.Click, Copy1.Click
        RichTextBox1.Copy()

    End Sub

    Private Sub Paste1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Paste1.Click, Paste2.Click, Paste3.Click
        RichTextBox1.Paste()
    End Sub
    Private Sub PasteUnformatted1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles PasteUnformatted3.Click
        ' The Unicode text format drops rich formatting, as HighLightText does, but no keyword
        ' recolouring follows here.
        Dim df As System.Windows.Forms.DataFormats.Format = DataFormats.GetFormat(DataFormats.UnicodeText)
        RichTextBox1.Paste(df)

    End Sub

    Private Sub Clear1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Clear1.Click
        RichTextBox1.Clear()
    End Sub

    Private Sub SelectAll1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles SelectAll1.Click, SelectAll2.Click
        RichTextBox1.SelectAll()
    End Sub

    Private Sub Undo1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Undo1.Click, Undo2.Click, Undo3.Click
        RichTextBox1.Undo()
    End Sub

    Private Sub Redo1_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles Redo1.Click, Redo2.Click, Redo3.Click
        RichTextBox1.Redo()
    End Sub


    ''' <summary>
    ''' Index of the first character not yet printed, carried from one PrintPage call to the next.
    ''' </summary>
    Private m_nFirstCharOnPage As Integer

    ''' <summary>
    ''' Runs at the start of each print run, so every preview or printout starts from the first
    ''' character.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PrintDocument1.BeginPrint
        m_nFirstCharOnPage = 0
    End Sub

    ''' <summary>
    ''' Renders one page per call.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Try
            ' Draw a rectangle of the margin bounds on each page. 
            e.Graphics.DrawRectangle(Pens.Blue, e.MarginBounds)
            ' Process and render the next page. 
            m_nFirstCharOnPage = RichTextBox1.FormatRange(False, e, m_nFirstCharOnPage, RichTextBox1.TextLength)
            ' Check whether there is more text to print.
            If m_nFirstCharOnPage < RichTextBox1.TextLength Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub

    ''' <summary>
    ''' Called once after the last page; FormatRangeDone pairs with the FormatRange calls made
    ''' during the run.
    ''' </summary>
    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        Try
            RichTextBox1.FormatRangeDone()
        Catch ex As Exception
            LogError.Write(ex, "ursRTF_Load", Application.ProductName, Application.ProductVersion)
        End Try
    End Sub
End Class
