Public Class frmRTFFind
    Inherits System.Windows.Forms.Form

    ' Rich text box this form is connected to.
    Private mRichTextBox As System.Windows.Forms.RichTextBox = Nothing

    Public Sub New()
        'required for windows forms designer support
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Must not be set to Nothing, because the setter reads SelectedText from the new value.
    ''' </summary>
    Public Property RichTextBox() As System.Windows.Forms.RichTextBox
        Get
            Return mRichTextBox
        End Get
        Set(ByVal Value As System.Windows.Forms.RichTextBox)
            mRichTextBox = Value
            ' The search box starts with the current selection.
            txtFind.Text = RichTextBox.SelectedText
        End Set
    End Property

    Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFind.TextChanged
        ' Find Next stays disabled while the search text is empty, so Find never runs with an
        ' empty string.
        If txtFind.Text.Length > 0 Then
            btnFind.Enabled = True
        Else
            btnFind.Enabled = False
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFind.Click
        ' Searching starts at the caret, or one past the selection start when text is selected,
        ' because Find selects each match and the next click must move past it.
        Dim index As Integer = RichTextBox.SelectionStart + If(RichTextBox.SelectionLength > 0, 1, 0)
        If index < RichTextBox.Text.Length Then
            Dim flags As RichTextBoxFinds = RichTextBoxFinds.None
            If chkMatchCase.Checked Then flags = flags Or RichTextBoxFinds.MatchCase
            If chkWholeWord.Checked Then flags = flags Or RichTextBoxFinds.WholeWord

            Dim result As Integer = RichTextBox.Find(txtFind.Text, index, flags)
            ' Find returns -1 when there is no match.
            If result >= 0 Then
                Exit Sub
            End If
        End If

        MessageBox.Show(Me, "Finished searching the document.", "Notes", _
            MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub


End Class
