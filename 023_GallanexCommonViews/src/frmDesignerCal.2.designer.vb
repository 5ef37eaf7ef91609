Partial Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private WithEvents clcStartTime As Janus.Windows.CalendarCombo.CalendarCombo
    Private WithEvents label3 As System.Windows.Forms.Label
End Class
