Partial Class frmEntityDefine
    Inherits System.Windows.Forms.Form

End Class
