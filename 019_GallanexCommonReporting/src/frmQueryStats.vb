Imports System.Data

Public Class frmQueryStats

    Public Sub New(ByVal QueryStatString As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If QueryStatString = String.Empty Then
            ' In VB, Nothing compares equal to String.Empty, so a null argument also gets this
            ' placeholder.
            Me.txtQueryStats.Text = "<DATASET></DATASET>"
        Else
            Me.txtQueryStats.Text = QueryStatString
        End If

        txtQueryStats.SelectionStart = txtQueryStats.Text.Length

    End Sub

    Private Sub frmQueryStats_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
