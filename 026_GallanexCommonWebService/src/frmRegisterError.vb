Friend Class frmRegisterError
    Dim ProductNameAddon As String
    Public Sub New(ByVal ProductNameAddon As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ProductNameAddon = ProductNameAddon
        Me.lblProductNameAddon.Text = "Product:  " & Me.ProductNameAddon

    End Sub

    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnClose.Click
        ' Cancel only when both code boxes are empty. Filling either one returns OK, so the caller
        ' must check each code itself.
        If Me.txtActivationCode.TextLength = 0 And Me.txtInstallCode.TextLength = 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
        Me.Close()
    End Sub

   
End Class
