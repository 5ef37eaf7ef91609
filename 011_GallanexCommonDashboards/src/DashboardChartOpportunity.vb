' Defines the chart dashboard component for the OPPORTUNITY table. The constructor assigns the
' table and style first, so InitializeComponent(True) runs with them in place.
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.ComponentModel.Design
Imports System.ComponentModel

<ToolboxBitmap(GetType(DashboardChartOpportunity), "imgChart.png"), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardChartOpportunity

    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        Me.TableName = "OPPORTUNITY"
        Me.ComponentStyle = ComponentStyle.Chart
        MyClass.InitializeComponent(True)
    End Sub


    ''' <summary>
    ''' The caption follows the "Chart - subject" form used by the other chart classes.
    ''' </summary>
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Chart - Opportunities"
        End Get
    End Property

End Class
