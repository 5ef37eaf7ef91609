' Defines the chart dashboard component for the NOTE table. It sets the table name and chart style
' before base initialization and exposes its toolbox caption through a shared read-only property.
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.ComponentModel.Design
Imports System.ComponentModel

<ToolboxBitmap(GetType(DashboardChartNote), "imgChart.png"), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardChartNote

    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        Me.TableName = "NOTE"
        Me.ComponentStyle = ComponentStyle.Chart
        MyClass.InitializeComponent(True)
    End Sub


    ''' <summary>
    ''' The property is Shared, so the caption can be read without creating the component.
    ''' </summary>
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Chart - Notes"
        End Get
    End Property

End Class
