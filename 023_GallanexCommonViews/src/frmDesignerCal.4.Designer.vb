Partial Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents Label47 As System.Windows.Forms.Label
    Private WithEvents lblTmelineWarning As System.Windows.Forms.Label

End Class
