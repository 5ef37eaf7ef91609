Imports Act
Imports Act.Shared.ComponentModel
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.ComponentModel.Core.Dashboard
Imports Act.Framework.ComponentModel.Core.Dashboard.Items
Imports Act.UI
Imports Gallanex.Common.Classes.v4.Definitions
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Windows.GridEX
Imports Janus.Data
Imports Gallanex.Common.Data.v4
Imports Gallanex.Common.GridEx.v4
Imports Gallanex.Common.Reporting.v4


<Global.Act.Shared.ComponentModel.CustomDashboardComponentAttribute(True)> _
<Global.Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName()> _
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(DashboardComponentDITPivotGrid), "imgListView.png")> _
Public Class DashboardComponentCVP
    Inherits Framework.ComponentModel.Core.Dashboard.BaseComponent


    ''' <summary>
    ''' Field initializers run before the constructor body, so ACTApp is set when
    ''' InitializeComponent passes it to the calendar view.
    ''' </summary>
    Dim ACTApp As ActApplication = Act.UI.ActApplication.Instance

    ''' <summary>
    ''' Built and docked to fill the panel in InitializeComponent, so it exists before the filter
    ''' handler is attached.
    ''' </summary>
    Private UsrViewCalendarDashBoard As UsrViewCalendar

#Region " COnstructors etc"

    Public Sub New()
        InitializeComponent()

        Me.BorderStyle = BorderStyle.FixedSingle

        'Default routine for the click event of the filters 
        '(the magnifying glass rectangle on the top right of the component)
        AddHandler Me.FilterClick, AddressOf DashboardComponentTLP_FilterClick

    End Sub

    Private Sub DashboardComponentTLP_FilterClick(sender As Object, e As Framework.ComponentModel.Core.Dashboard.FilterEventArgs)
        'Create to sub routine to inspect the filter options of the data defined in the layout
        UsrViewCalendarDashBoard.OpenFilters()
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Calendar Dashboard"
        End Get
    End Property

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Unhooks the outgoing component so its events stop reaching this panel. AddressOf yields
    ''' equal delegates, so these match the handlers added on change. Any error is discarded.
    ''' </summary>
    Protected Overrides Sub OnFrameworkDashboardComponentChanging(ByVal oldFrameworkDashboardComponent As Framework.ComponentModel.Core.Dashboard.ActFrameworkDashboardComponent, ByVal newFrameworkDashboardComponent As Framework.ComponentModel.Core.Dashboard.ActFrameworkDashboardComponent)
        MyBase.OnFrameworkDashboardComponentChanging(oldFrameworkDashboardComponent, newFrameworkDashboardComponent)

        Try

            If oldFrameworkDashboardComponent IsNot Nothing Then
                RemoveHandler oldFrameworkDashboardComponent.Connected, AddressOf OnRefreshData
                RemoveHandler oldFrameworkDashboardComponent.Display, AddressOf OnDisplay
            End If

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Handlers added here must be removed in OnFrameworkDashboardComponentChanging, or a replaced
    ''' component keeps calling this panel.
    ''' </summary>
    Protected Overrides Sub OnFrameworkDashboardComponentChanged(ByVal frameworkDashboardComponent As Framework.ComponentModel.Core.Dashboard.ActFrameworkDashboardComponent)
        MyBase.OnFrameworkDashboardComponentChanged(frameworkDashboardComponent)

        Try
            If Not frameworkDashboardComponent Is Nothing Then
                AddHandler frameworkDashboardComponent.Connected, AddressOf OnRefreshData
                AddHandler frameworkDashboardComponent.Display, AddressOf OnDisplay
            End If

        Catch

        End Try

    End Sub

    Protected Overridable Sub OnRefreshData()

        Try

            ' OrElse stops at the first true test, so each member is read only when the one before
            ' it is set. A failed refresh is discarded. (It refreshed only while logged off, when the
            ' calendar's refresh loads nothing: it refreshes once logged on, as the task list's does.)
            If FrameworkComponent Is Nothing OrElse FrameworkComponent.Framework Is Nothing OrElse FrameworkComponent.Framework.IsLoggedOn Then

                ' Made once the host is logged on, the calendar missed the AfterLogon that loads its
                ' preferences and filter panels: run as the plug-in runs it for the calendar it makes.
                UsrViewCalendarDashBoard.HostApplicationAfterLogon()
                UsrViewCalendarDashBoard.RefreshCalendar()

            End If

        Catch

        End Try

    End Sub

    Protected Overridable Sub OnDisplay()
        Me.Footer = String.Empty
        Me.Header = "Calendar: "
    End Sub


#End Region

End Class
