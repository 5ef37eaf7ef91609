''' <summary>
''' Shows a failed SQL query's error message and select command in text boxes, which the constructor
''' fills after storing the exception, connection string, command and table name. The first option
''' button joins the current text of both boxes with three line breaks and escapes the result with
''' Uri.EscapeDataString. It then hands a mailto link to the shell, so the default mail client
''' drafts a report, including any edits made in the boxes.
''' </summary>
Public Class frmErrorSQL
    Private exSQL As Exception
    Private CurrentConnectionString As String
    Private sSelectCommand As String
    Private TableName As String

    Public Sub New(ByVal exSQL As Exception, ByVal CurrentConnectionString As String, ByVal sSelectCommand As String, ByVal TableName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.exSQL = exSQL
        Me.CurrentConnectionString = CurrentConnectionString
        Me.sSelectCommand = sSelectCommand
        Me.TableName = TableName
        Me.txtmessage.Text = Me.exSQL.Message
        Me.txtSelectCommand.Text = Me.sSelectCommand
    End Sub

    Private Sub uiBtnOption1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOption1.Click
        Dim sBody As String = String.Empty

        sBody = Me.txtmessage.Text + System.Environment.NewLine + System.Environment.NewLine + System.Environment.NewLine + Me.txtSelectCommand.Text

        System.Diagnostics.Process.Start("mailto:support@helpdesk.example?subject=ACTOLEDB.2 Error&body=" + System.Uri.EscapeDataString(sBody))
    End Sub
End Class
