' Provides chart and pivot dashboard components for the HISTORY table, matching the activity pair.
' Each constructor sets the table name and style before calling InitializeComponent(True), and
' each exposes its toolbox caption through a shared read-only property.
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.ComponentModel.Design
Imports System.ComponentModel

<ToolboxBitmap(GetType(DashboardChartHistory), "imgChart.png"), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardChartHistory

    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        Me.TableName = "HISTORY"
        Me.ComponentStyle = ComponentStyle.Chart
        ' Initialization comes last so it runs with HISTORY and the chart style already set.
        MyClass.InitializeComponent(True)
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Chart - Histories"
        End Get
    End Property

End Class
<ToolboxBitmap(GetType(DashboardPivotHistory), "imgPivotTable.png"), _
   Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
   Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardPivotHistory

    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        Me.TableName = "HISTORY"
        ' Apart from the class itself, Pivot is the only difference from the chart constructor
        ' above.
        Me.ComponentStyle = ComponentStyle.Pivot
        MyClass.InitializeComponent(True)
    End Sub
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Pivot - Histories"
        End Get
    End Property

End Class
