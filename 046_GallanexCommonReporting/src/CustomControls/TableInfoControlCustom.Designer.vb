Namespace CustomControls
Partial Class TableInfoControlCustom
    Inherits System.Windows.Forms.UserControl

End Class
End Namespace
