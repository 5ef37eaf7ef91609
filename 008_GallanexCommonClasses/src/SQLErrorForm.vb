' Shows an error dialog built from text the caller supplies: the constructor puts the header into
' a label, the connection string into a text box and the description into a rich text box, and a
' button copies that description to the clipboard.
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities.Computer
Imports Gallanex.Common.Classes.CustomControls

Public Class SQLErrorForm

    Public Sub New(ByVal myException As System.Exception, ByVal textHeader As String, ByVal sDescription As String, ByVal sConnectString As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtSQLConnect.Text = sConnectString
        lblheader.Text = textHeader
        RichTextBoxGallanex1.TextASC = sDescription
    End Sub


    Private Sub uibtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnPrint.Click

    End Sub
    Private Sub UiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton2.Click
        ' Copies the same TextASC value the constructor filled in, then confirms with a message
        ' box.
        System.Windows.Forms.Clipboard.SetDataObject(RichTextBoxGallanex1.TextASC)
        MessageBox.Show("Message is now on your clipboard. You can paste it into any document.", "Gallanex Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub


End Class
