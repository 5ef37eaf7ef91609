' Hosts the task list view as a custom dashboard component. The host's Connected event reloads the
' tasks, Display sets the header to the toolbox name, and the filter click opens the view's filter
' options. Across a host swap, the Changing override unhooks Connected and Display from the old
' framework component, and the Changed override hooks them to the new one. Refresh and wiring
' errors vanish into empty Catch blocks, while a filter-click error does not.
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


''' <summary>
''' The bitmap is resolved from resources in the namespace of DashboardComponentDITPivotGrid rather
''' than this class.
''' </summary>
<Global.Act.Shared.ComponentModel.CustomDashboardComponentAttribute(True)> _
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(DashboardComponentDITPivotGrid), "imgListView.png")> _
<Global.Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName()> _
Public Class DashboardComponentTLP
    Inherits Framework.ComponentModel.Core.Dashboard.BaseComponent


    Dim ACTApp As ActApplication = Act.UI.ActApplication.Instance
    ''' <summary>
    ''' The filter click and the refresh both depend on this view being assigned. While it is
    ''' Nothing, the refresh fails silently and the filter click throws to its caller.
    ''' </summary>
    Dim UsrViewTaskListDashBoard As UsrViewTaskList

#Region " COnstructors etc"

    ''' <summary>
    ''' InitializeComponent sets Name before it builds the task list, so the view receives
    ''' "\Gallanex_UsrViewTaskListDashBoard\". Renaming the panel changes that string.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Me.BorderStyle = BorderStyle.FixedSingle

        'Default routine for the click event of the filters 
        '(the magnifying glass rectangle on the top right of the component)
        AddHandler Me.FilterClick, AddressOf DashboardComponentTLP_FilterClick

    End Sub

    ''' <summary>
    ''' Unguarded, unlike OnRefreshData: any exception from OpenFilters leaves this handler and
    ''' reaches the code raising FilterClick.
    ''' </summary>
    Private Sub DashboardComponentTLP_FilterClick(sender As Object, e As Framework.ComponentModel.Core.Dashboard.FilterEventArgs)
        'Create to sub routine to inspect the filter options of the data defined in the layout
        UsrViewTaskListDashBoard.OpenFilters()
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Activities Dashboard"
        End Get
    End Property

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Removing the handlers from the old component stops it from reloading the task list or
    ''' resetting the header once it is no longer attached.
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
    ''' Matching the Changing override, this attaches the handlers to the new component so that each
    ''' swap transfers the subscriptions rather than duplicating them.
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

            ' The guard reads IsLoggedOn only when a framework exists. Framework Nothing means a
            ' refresh, framework logged on means a refresh, and framework logged off means none.
            ' If FrameworkComponent itself is Nothing, the read throws and the Catch below
            ' discards it.
            If FrameworkComponent.Framework Is Nothing OrElse FrameworkComponent.Framework.IsLoggedOn Then

                UsrViewTaskListDashBoard.RefreshTaskList()


            End If

        Catch

        End Try

    End Sub

    Protected Overridable Sub OnDisplay()
        Me.Footer = String.Empty
        ' Reusing the toolbox name gives the header "Activities Dashboard", so both labels change
        ' together.
        Me.Header = LayoutToolboxFriendlyName
    End Sub


#End Region

End Class
