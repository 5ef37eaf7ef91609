' Provides the chart and list dashboard components for the CONTACT table. They differ only in
' ComponentStyle, icon and toolbox caption, and both set their values before initializing.
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.ComponentModel.Design
Imports System.ComponentModel

<ToolboxBitmap(GetType(DashboardChartContact), "imgChart.png"), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardChartContact

    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        Me.TableName = "CONTACT"
        Me.ComponentStyle = ComponentStyle.Chart
        MyClass.InitializeComponent(True)
    End Sub
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Chart - Contacts"
        End Get
    End Property

End Class

''' <summary>
''' As with the company list, GetType(DashboardChartContact) serves only to find the assembly and
''' namespace that hold imgListView.png.
''' </summary>
<ToolboxBitmap(GetType(DashboardChartContact), "imgListView.png"), _
Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardGridContact

    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        Me.TableName = "CONTACT"
        Me.ComponentStyle = ComponentStyle.Grid
        ' Runs after TableName and ComponentStyle are assigned, so initialization sees the CONTACT
        ' grid settings.
        MyClass.InitializeComponent(True)
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "List - Contacts"
        End Get
    End Property

End Class
