' Supplies dashboard components that are not tied to a fixed entity table. The custom chart and
' the custom pivot start with an empty table name, and the third component is a chart whose table
' name is the literal text ExternalSQL. All three set the table name and style, then call
' InitializeComponent(True) through MyClass.
Imports System.ComponentModel
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.ComponentModel.Design


<ToolboxBitmap(GetType(DashboardChartCustom), "imgChart.png"), _
 Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
 Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardChartCustom
    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        ' An empty name is assigned here instead of a fixed table such as CONTACT.
        Me.TableName = ""
        Me.ComponentStyle = ComponentStyle.Chart
        MyClass.InitializeComponent(True)
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Chart - (Custom Table)"
        End Get
    End Property

End Class
''' <summary>
''' Reuses the custom chart's type and image for its toolbox bitmap, so it shows the same icon.
''' </summary>
<ToolboxBitmap(GetType(DashboardChartCustom), "imgChart.png"), _
     Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
     Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardChartExternalSQL
    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        ' This value is fixed text rather than an uppercase table name like the other classes use.
        Me.TableName = "ExternalSQL"
        Me.ComponentStyle = ComponentStyle.Chart
        MyClass.InitializeComponent(True)
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Chart - (External SQL)"
        End Get
    End Property

End Class
<ToolboxBitmap(GetType(DashboardPivotCustom), "imgPivotTable.png"), _
  Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName(), Designer(GetType(Gallanex.Common.Dashboards.CustomTableDesigner)), _
  Act.Shared.ComponentModel.CustomDashboardComponent(True)> _
Public Class DashboardPivotCustom

    Inherits DashboardBaseGallanex

    Public Sub New()
        MyBase.New()
        ' Same empty name as the custom chart; only the style differs.
        Me.TableName = ""
        Me.ComponentStyle = ComponentStyle.Pivot
        MyClass.InitializeComponent(True)
    End Sub
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Pivot - (Custom Table)"
        End Get
    End Property
End Class
