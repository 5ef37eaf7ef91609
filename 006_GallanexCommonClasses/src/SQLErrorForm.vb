' Shows an error dialog whose header, connection string and description text are set once in the
' constructor; a button copies that description to the clipboard and confirms with a message box.
Imports Gallanex.Common.Classes.CustomControls

Public Class SQLErrorForm
    Public Sub New(myException As Exception, textHeader As String, sDescription As String, sConnectString As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.txtSQLConnect.Text = sConnectString
        Me.lblheader.Text = textHeader
        Me.RichTextBoxGallanex1.TextASC = sDescription
    End Sub

    Private Sub uibtnPrint_Click(sender As System.Object, e As System.EventArgs) Handles uibtnPrint.Click
    End Sub

    Private Sub UiButton2_Click(sender As Object, e As System.EventArgs) Handles UiButton2.Click
        ' Puts the description on the clipboard before the confirmation box appears.
        Clipboard.SetDataObject(RichTextBoxGallanex1.TextASC)
        MessageBox.Show("Message is now on your clipboard. You can paste it into any document.", "Gallanex Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
