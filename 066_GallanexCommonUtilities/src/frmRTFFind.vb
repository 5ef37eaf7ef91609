Public Class frmRTFFind

    Private mRichTextBox As RichTextBox = Nothing

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Property RichTextBox() As RichTextBox
        Get
            Return Me.mRichTextBox
        End Get
        Set(ByVal richTextBox As RichTextBox)
            Me.mRichTextBox = richTextBox
            Me.txtFind.Text = Me.RichTextBox.SelectedText
        End Set
    End Property

    ''' <summary>
    ''' Find stays disabled while the search text is empty, as it starts disabled in the designer.
    ''' </summary>
    Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFind.TextChanged
        If Me.txtFind.Text.Length > 0 Then
            Me.btnFind.Enabled = True
        Else
            Me.btnFind.Enabled = False
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFind.Click
        ' The search starts at the caret, or one past the start of the selection when text is
        ' selected, which skips the match selected by the previous click, so repeated clicks move forward.
        Dim cursorPostion As Integer = Me.RichTextBox.SelectionStart
        If Me.RichTextBox.SelectionLength > 0 Then
            cursorPostion += 1
        End If

        ' A start at or past the end skips the search and goes straight to the end-of-search
        ' message.
        If cursorPostion < Me.RichTextBox.Text.Length Then
            Dim options As RichTextBoxFinds = RichTextBoxFinds.None

            If Me.chkMatchCase.Checked Then
                options = options Or RichTextBoxFinds.MatchCase
            End If

            If Me.chkWholeWord.Checked Then
                options = options Or RichTextBoxFinds.WholeWord
            End If

            ' Try to find the text.
            Dim result As Integer = Me.RichTextBox.Find(Me.txtFind.Text, cursorPostion, options)

            ' Return if match is found.
            If result >= 0 Then
                ' Find selected the match, which moves SelectionStart so the next click continues
                ' after it.
                Return
            End If
        End If

        ' If not found, display end of search message.
        MessageBox.Show(CType(Me, System.Windows.Forms.IWin32Window), "Finished searching the document.", "Notes", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Return
    End Sub

End Class
