' Shows an error dialog filled from the constructor's header, description and connection-string
' arguments. The description lives in one rich text control, which the two buttons either print or
' copy to the clipboard as text.
Option Strict On
Public Class SQLErrorForm
    Public Sub New(myException As Exception, ByVal textHeader As String, ByVal sDescription As String, ByVal sConnectString As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtSQLConnect.Text = sConnectString
        lblheader.Text = textHeader
        RichTextBoxGallanex1.TextASC = sDescription
  
    End Sub

    Private Sub uibtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uibtnPrint.Click
        RichTextBoxGallanex1.Print()
    End Sub

    Private Sub UiButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiButton2.Click
        ' Copies the same TextASC value the constructor set, then confirms with an information
        ' box.
        Clipboard.SetDataObject(Me.RichTextBoxGallanex1.TextASC)
        MessageBox.Show("Message is now on your clipboard. You can paste it into any document.", "Gallanex Error", MessageBoxButtons.OK, MessageBoxIcon.Information)


    End Sub

End Class
