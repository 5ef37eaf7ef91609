#Region " Imports "

Imports System.ComponentModel
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI
Imports Janus.Windows.Schedule
Imports Janus.Windows.GridEX
Imports Janus.Windows.TimeLine
Imports Janus.Windows.EditControls
Imports DevComponents.DotNetBar
Imports DevExpress.XtraBars
Imports Gallanex.Common.Reporting
Imports DevExpress.XtraGauges.Core.Model
Imports Gallanex.Common.Dashboards

#End Region

Partial Public Class UsrViewCalendar
	Inherits System.Windows.Forms.UserControl

#Region " Component Designer generated code "

#End Region

End Class
