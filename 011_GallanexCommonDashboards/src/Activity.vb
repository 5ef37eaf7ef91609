' Defines two toolbox dashboard components for the ACTIVITY table: one draws a chart and the other
' a pivot. Each constructor sets the table name and the component style, and only then
' initializes. The shared base logic therefore runs with both values already in place. A shared
' read-only property gives each component its toolbox caption.
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.ComponentModel.Design
Imports System.ComponentModel

<ToolboxBitmap(GetType(DashboardChartActivity), "imgChart.png"), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardChartActivity

    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        Me.TableName = "ACTIVITY"
        Me.ComponentStyle = ComponentStyle.Chart
        ' MyClass ties this call to the implementation seen from this class, so a further subclass
        ' that overrides InitializeComponent cannot redirect it.
        MyClass.InitializeComponent(True)
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Chart - Activity"
        End Get
    End Property

End Class
<ToolboxBitmap(GetType(DashboardPivotActivity), "imgPivotTable.png"), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
   Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardPivotActivity

    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        Me.TableName = "ACTIVITY"
        Me.ComponentStyle = ComponentStyle.Pivot
        MyClass.InitializeComponent(True)
    End Sub
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Pivot - Activity"
        End Get
    End Property

End Class
