' Hosts the contact list view as a custom dashboard component and reloads it when the dashboard
' host connects. When the host swaps its framework component, the Changing override detaches the
' Connected and Display handlers from the outgoing component. The Changed override then attaches
' them to the incoming one, so only the current component drives refresh and header text.
' OnRefreshData loads the view only while a framework exists and is logged on. Failures in that
' refresh and in the handler wiring are swallowed by empty Catch blocks.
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
''' ToolboxBitmapAttribute looks the image up as an embedded resource in the assembly and namespace
''' of DashboardComponentDITPivotGrid, not of this class.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(DashboardComponentDITPivotGrid), "imgListView.png")> _
<Global.Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName()> _
<Global.Act.Shared.ComponentModel.CustomDashboardComponentAttribute(True)> _
Public Class DashboardComponentCLP
    Inherits Framework.ComponentModel.Core.Dashboard.BaseComponent


    Dim ACTApp As ActApplication = Act.UI.ActApplication.Instance

    ' The contact list view (the plug-in's usrViewContactList), not only its grid: a usrGridExGeneric lists nothing by itself.
    Private usrViewContactList As usrViewGeneric

#Region " COnstructors etc"

    Public Sub New()
        InitializeComponent()

        Me.BorderStyle = BorderStyle.FixedSingle

        'Default routine for the click event of the filters 
        '(the magnifying glass rectangle on the top right of the component)
        AddHandler Me.FilterClick, AddressOf DashboardComponentTLP_FilterClick

    End Sub

    Private Sub DashboardComponentTLP_FilterClick(sender As Object, e As Framework.ComponentModel.Core.Dashboard.FilterEventArgs)
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Contacts Dashboard"
        End Get
    End Property

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Unhooking the outgoing component keeps a retired component from still refreshing this view
    ''' or rewriting its header after the swap.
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
    ''' Pairs with the removal in the Changing override, so a swap moves the subscriptions rather
    ''' than stacking a second set on this control.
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

    ''' <summary>
    ''' If FrameworkComponent is Nothing, reading its Framework throws and the empty Catch ends the
    ''' call with nothing loaded. While the host is logged off, the view is left as it was.
    ''' </summary>
    Protected Overridable Sub OnRefreshData()

        Try

            If FrameworkComponent.Framework IsNot Nothing AndAlso FrameworkComponent.Framework.IsLoggedOn Then
                ' as the plug-in's contact list: the saved date range set, then the list loaded
                usrViewContactList.RefreshFirstTime()
                usrViewContactList.RefreshList(True)
            End If

        Catch

        End Try

    End Sub

    Protected Overridable Sub OnDisplay()
        ' Every Display event overwrites both texts, so a footer set elsewhere does not survive
        ' the next display.
        Me.Footer = String.Empty
        Me.Header = "Contacts: "
    End Sub


#End Region

End Class
