Option Explicit On 
Option Strict On

Imports System.Windows.Forms

''' <summary>
''' Summary description for FindForm.
''' </summary>
Public Class frmRTFFind
    Inherits System.Windows.Forms.Form
#Region " Member Variables "

    Private mRichTextBox As RichTextBox = Nothing

#End Region

#Region " Constructor "
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call


    End Sub

#End Region


#Region " Properties "
    Public Property RichTextBox() As RichTextBox
        Get
            Return mRichTextBox
        End Get
        Set(ByVal Value As RichTextBox)
            mRichTextBox = Value
            ' The value must not be Nothing, as its selected text is read at once; assigning it
            ' fills the box and enables Find Next through TextChanged.
            txtFind.Text = RichTextBox.SelectedText
        End Set
    End Property
#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' The button stays disabled while the box is empty, so Find never runs with an empty search
    ''' string.
    ''' </summary>
    Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFind.TextChanged

        If txtFind.Text.Length > 0 Then
            btnFind.Enabled = True
        Else
            btnFind.Enabled = False
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Close()
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click

        Dim found As Integer
        ' When text is selected, searching from one past the selection start moves past the current
        ' match, so repeated clicks step through later matches.
        Dim start As Integer = RichTextBox.SelectionStart + If(RichTextBox.SelectionLength > 0, 1, 0)
        Dim options As RichTextBoxFinds = RichTextBoxFinds.None

        ' At or past the end of the text there is nothing left to search, so the end message is
        ' shown directly.
        If start >= RichTextBox.Text.Length Then
            GoTo NotFound
        End If

        If chkMatchCase.Checked Then
            options = options Or RichTextBoxFinds.MatchCase
        End If

        If chkWholeWord.Checked Then
            options = options Or RichTextBoxFinds.WholeWord
        End If

        found = RichTextBox.Find(txtFind.Text, start, options)

        If found >= 0 Then Exit Sub

NotFound:

        MessageBox.Show(Me, "Finished searching the document.", "Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
#End Region

End Class
