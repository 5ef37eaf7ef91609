' Serves as the host UI plug-in entry point. OnLoad keeps the application and its framework in
' shared fields for other classes and hooks the logon and logoff events, which OnUnLoad unhooks
' with matching delegates.
Imports Act.Framework
Imports Act.UI

Public Class CommonPlugin
    Implements Act.UI.IPlugin

    ''' <summary>
    ''' Set only in OnLoad and Nothing before then, so shared readers must run after the host loads
    ''' the plug-in.
    ''' </summary>
    Public Shared ACTAPP As Act.UI.ActApplication
    Public Shared ACTFM As Act.Framework.ActFramework
    Friend Shared AssemblyInfo As New AssemblyInfo
    ''' <summary>
    ''' Defaults to InstalledPlugin unless other code changes it.
    ''' </summary>
    Public Shared PluginMode As Utilities.GallanexEnumorators.PluginMode = Utilities.GallanexEnumorators.PluginMode.InstalledPlugin


    Private Sub OnLoad(ByVal App As Act.UI.ActApplication) Implements IPlugin.OnLoad
        Try
            ACTAPP = App
            ACTFM = App.ActFramework
            AddHandler ACTAPP.AfterLogon, AddressOf ACTAPP_AfterLogon
            AddHandler ACTAPP.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff
        Catch ex As Exception
        End Try
    End Sub

    Private Sub IPlugin_OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad
        Try
            RemoveHandler ACTAPP.AfterLogon, AddressOf ACTAPP_AfterLogon
            RemoveHandler ACTAPP.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff
        Catch ex As Exception
        End Try
    End Sub


    Private Sub ACTAPP_AfterLogon(ByVal Sender As Object, ByVal e As EventArgs)
        Try
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ACTAPP_BeforeLogoff(ByVal Sender As Object, ByVal e As EventArgs)
        Try
        Catch ex As Exception
        End Try
    End Sub

End Class
