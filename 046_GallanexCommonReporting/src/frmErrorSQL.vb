''' <summary>
''' Shows a caught exception's message and the failing SELECT text, and offers to mail both to
''' support. The constructor fills the text boxes and the button reads them back, so any user edits
''' reach the mail.
''' </summary>
Public Class frmErrorSQL

  Private exSQL As Exception
  Private CurrentConnectionString As String
  Private sSelectCommand As String
  Private TableName As String

  Public Sub New(ByVal exSQL As Exception, ByVal CurrentConnectionString As String, ByVal sSelectCommand As String, ByVal TableName As String)

    Me.InitializeComponent()

    Me.exSQL = exSQL
    Me.CurrentConnectionString = CurrentConnectionString
    Me.sSelectCommand = sSelectCommand
    Me.TableName = TableName

    ' exSQL must not be Nothing here.
    Me.txtmessage.Text = Me.exSQL.Message
    Me.txtSelectCommand.Text = Me.sSelectCommand

  End Sub

  Private Sub uiBtnOption1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOption1.Click
    Dim sErrors As String = String.Empty
    sErrors = txtmessage.Text & System.Environment.NewLine & System.Environment.NewLine & System.Environment.NewLine & txtSelectCommand.Text
    ' Escaping keeps the line breaks and any & or ? in the body intact inside the mailto URI.
    System.Diagnostics.Process.Start("mailto:support@vendor.example?subject=ACTOLEDB.2 Error&body=" & System.Uri.EscapeDataString(sErrors))
  End Sub


End Class
