Imports Janus.Windows.GridEX
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Toolkit
Imports System.Drawing.Drawing2D
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Act.UI
Imports DevExpress.XtraCharts
Imports Janus.Windows.GridEX.EditControls

Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl

End Class
