' A dashboard list component bound to the HISTORY table in grid style; the rest of its behavior
' comes from DashboardBaseGallanex.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing
Imports Gallanex.Common.Utilities
Imports Act.Shared.ComponentModel
<CustomDashboardComponent(True), Designer(GetType(CustomTableDesigner)), ToolboxBitmap(GetType(DashboardChartHistory), "imgListView.png"), LayoutToolboxItemFriendlyName()> _
Public Class DashboardGridHistory
    Inherits DashboardBaseGallanex

    Public Sub New()
        ' Table name and style are set before InitializeComponent(True) runs, so they already hold
        ' these values during that call.
        TableName = "HISTORY"
        ComponentStyle = GallanexEnumorators.ComponentStyle.Grid
        InitializeComponent(True)
    End Sub

    ''' <summary>
    ''' Gets the layout toolbox friendly name.
    ''' </summary>
    ''' <value>The layout toolbox friendly name.</value>
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "List - Histories"
        End Get
    End Property
End Class
