''' <summary>
''' Shows a failed query's exception message and select command in two text boxes, and lets the user
''' send both through the system's default mail client when the option button is clicked.
''' </summary>
Public Class frmErrorSQL
    Private exSQL As Exception
    Private CurrentConnectionString As String
    Private sSelectCommand As String
    Private TableName As String

    Sub New(ByVal exSQL As Exception, ByVal CurrentConnectionString As String, ByVal sSelectCommand As String, ByVal TableName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.exSQL = exSQL
        Me.CurrentConnectionString = CurrentConnectionString
        Me.sSelectCommand = sSelectCommand
        Me.TableName = TableName

        ' The click handler builds the mail body from these boxes, so any edits the user makes
        ' here are sent.
        txtmessage.Text = Me.exSQL.Message
        txtSelectCommand.Text = Me.sSelectCommand


    End Sub


    Private Sub uiBtnOption1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOption1.Click
        Dim sContent As String = String.Empty
        ' Three newlines leave two blank lines between the message and the command.
        sContent = txtmessage.Text + System.Environment.NewLine + System.Environment.NewLine + System.Environment.NewLine + txtSelectCommand.Text
        ' EscapeDataString percent-encodes spaces, ampersands and newlines so the body survives
        ' inside the mailto link.
        System.Diagnostics.Process.Start("mailto:support@vendor.example?subject=ACTOLEDB.2 Error&body=" + Uri.EscapeDataString(sContent))
    End Sub

End Class
