Imports Gallanex.Common.Classes.CustomControls

Partial Class frmDesignerCal
    Inherits FormGallanex

    Private WithEvents clcEndTime As Janus.Windows.CalendarCombo.CalendarCombo
    Private WithEvents Label19 As System.Windows.Forms.Label
End Class
