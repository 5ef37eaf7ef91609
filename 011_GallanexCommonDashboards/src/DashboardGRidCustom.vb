' A dashboard list component with no bound table and no component style. All its behavior comes
' from DashboardBaseGallanex; this class only sets these values and its design-time metadata.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing
Imports Gallanex.Common.Utilities
Imports Act.Shared.ComponentModel
<CustomDashboardComponent(True), Designer(GetType(CustomTableDesigner)), ToolboxBitmap(GetType(DashboardChartCustom), "imgListView.png"), LayoutToolboxItemFriendlyName()> _
Public Class DashboardGRidCustom
    Inherits DashboardBaseGallanex

    Public Sub New()
        ' Both values are assigned before InitializeComponent(True), so they already hold here
        ' when that call runs.
        TableName = ""
        ComponentStyle = GallanexEnumorators.ComponentStyle.None
        InitializeComponent(True)
    End Sub

    ''' <summary>
    ''' Gets the layout toolbox friendly name.
    ''' </summary>
    ''' <value>The layout toolbox friendly name.</value>
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "List - (Custom Table)"
        End Get
    End Property
End Class
