' Offers a chart component and a list component for the GROUP table. Both constructors chain to
' the base constructor, assign the table name and a style, then initialize through MyClass. Apart
' from the style, they differ only in toolbox icon and caption.
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.ComponentModel.Design
Imports System.ComponentModel


<ToolboxBitmap(GetType(DashboardChartGroup), "imgChart.png"), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardChartGroup

    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        Me.TableName = "GROUP"
        Me.ComponentStyle = ComponentStyle.Chart
        MyClass.InitializeComponent(True)
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Chart - Groups"
        End Get
    End Property

End Class

''' <summary>
''' The bitmap's type argument names the chart class only to locate imgListView.png among the
''' embedded resources.
''' </summary>
<ToolboxBitmap(GetType(DashboardChartGroup), "imgListView.png"), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardGridGroup

    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        ' Same table as DashboardChartGroup; only ComponentStyle differs below.
        Me.TableName = "GROUP"
        Me.ComponentStyle = ComponentStyle.Grid
        MyClass.InitializeComponent(True)
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "List - Groups"
        End Get
    End Property

End Class
