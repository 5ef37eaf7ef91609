''' <summary>
''' The report styles the report wizard (Gallanex.UI.ReportDesigner's frmWizard) offers, Band first
''' and selected by default.
''' </summary>
Public Enum ReportStyle
    Band = 0
    Standard = 1
End Enum
