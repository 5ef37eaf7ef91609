' Declares a chart component and a list (grid) component for the COMPANY table, both built on the
' shared base class. Each sets its table and style before initialization, and both use
' CustomTableDesigner as their design-time designer.
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.ComponentModel
Imports System.ComponentModel.Design

<ToolboxBitmap(GetType(DashboardChartCompany), "imgChart.png"), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardChartCompany

    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        Me.TableName = "COMPANY"
        Me.ComponentStyle = ComponentStyle.Chart
        MyClass.InitializeComponent(True)
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Chart - Companies"
        End Get
    End Property

End Class
''' <summary>
''' The type given to ToolboxBitmap only locates the embedded image resource, so naming the chart
''' class here still loads the list icon named in the attribute.
''' </summary>
<ToolboxBitmap(GetType(DashboardChartCompany), "imgListView.png"), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardGridCompany

    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        Me.TableName = "COMPANY"
        ' Grid is the style that the "List" caption below refers to.
        Me.ComponentStyle = ComponentStyle.Grid
        MyClass.InitializeComponent(True)
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "List - Companies"
        End Get
    End Property

End Class
