' Hosts the opportunity list view as a custom dashboard component. The host's Connected event
' reloads the list, Display resets the header and footer, and the filter click opens the view's
' filters. The Changing and Changed overrides move the Connected and Display subscriptions from
' the outgoing framework component to the incoming one. The refresh runs unless a framework exists
' and is logged off. Failures in the refresh or in the wiring are swallowed by empty Catch blocks.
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
''' The toolbox image is read from embedded resources beside DashboardComponentDITPivotGrid, not
''' beside this class.
''' </summary>
<Global.Act.Shared.ComponentModel.CustomDashboardComponentAttribute(True)> _
<Global.Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName()> _
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(DashboardComponentDITPivotGrid), "imgListView.png")> _
Public Class DashboardComponentOLP
    Inherits Framework.ComponentModel.Core.Dashboard.BaseComponent


    Dim ACTApp As ActApplication = Act.UI.ActApplication.Instance
    ''' <summary>
    ''' Both the filter handler and OnRefreshData call into this view, so each throws a
    ''' NullReferenceException while it is Nothing; the refresh swallows that, the filter click does
    ''' not.
    ''' </summary>
    Dim UsrViewOpportunityList As UsrViewOpportunityList

#Region " COnstructors etc"

    Public Sub New()
        InitializeComponent()

        Me.BorderStyle = BorderStyle.FixedSingle

        'Default routine for the click event of the filters 
        '(the magnifying glass rectangle on the top right of the component)
        AddHandler Me.FilterClick, AddressOf DashboardComponentTLP_FilterClick

    End Sub

    ''' <summary>
    ''' There is no Try block here, so an exception from OpenFilters propagates to whatever raised
    ''' FilterClick.
    ''' </summary>
    Private Sub DashboardComponentTLP_FilterClick(sender As Object, e As Framework.ComponentModel.Core.Dashboard.FilterEventArgs)
        'Create to sub routine to inspect the filter options of the data defined in the layout
        UsrViewOpportunityList.OpenFilters()
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Opportunities Dashboard"
        End Get
    End Property

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Detaching from the outgoing component keeps it from reloading this list after the host has
    ''' replaced it.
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
    ''' Subscribing only here, after the removal in the Changing override, means a swap hands the
    ''' events over instead of adding a second subscription.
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

            ' OrElse skips IsLoggedOn when Framework is Nothing. With no framework the list
            ' refreshes, with a logged-on framework it refreshes, and with a logged-off one it
            ' does not. A Nothing FrameworkComponent throws on the first read and lands in the
            ' empty Catch.
            If FrameworkComponent.Framework Is Nothing OrElse FrameworkComponent.Framework.IsLoggedOn Then

                UsrViewOpportunityList.RefreshOpportunityListPlus()


            End If

        Catch

        End Try

    End Sub

    Protected Overridable Sub OnDisplay()
        Me.Footer = String.Empty
        ' The header reuses the toolbox name, so it reads "Opportunities Dashboard", and editing
        ' that one string changes both.
        Me.Header = LayoutToolboxFriendlyName
    End Sub


#End Region

End Class
