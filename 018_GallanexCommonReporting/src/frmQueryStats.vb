' Shows query statistics text in a read-only-style viewer form, substituting an empty DATASET
' element when no text is given.
Imports System.Windows.Forms


Public Class frmQueryStats

    Public Sub New(ByVal QueryStatString As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


        If QueryStatString = String.Empty Then
            Me.txtQueryStats.Text = "<DATASET></DATASET>"
        Else
            Me.txtQueryStats.Text = QueryStatString
        End If
        ' Puts the caret after the last character rather than selecting the whole text.
        Me.txtQueryStats.SelectionStart = Me.txtQueryStats.Text.Length

    End Sub


    Private Sub frmQueryStats_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub treeView1_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs) Handles treeView1.AfterSelect

    End Sub
End Class
