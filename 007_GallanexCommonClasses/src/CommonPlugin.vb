Imports Act.Framework
Imports Act.UI

Public Class CommonPlugin
    Implements Act.UI.IPlugin


    Friend Shared AssemblyInfo As AssemblyInfo = New AssemblyInfo

    ''' <summary>
    ''' Shared, so all instances see the same application; the last OnLoad to run sets it.
    ''' </summary>
    Public Shared ACTAPP As Act.UI.ActApplication

    Public Shared ACTFM As Act.Framework.ActFramework

    ''' <summary>
    ''' Runs on each logon and replaces ACTFM, so code that kept the old framework in a variable of
    ''' its own does not see the change.
    ''' </summary>
    Private Sub ACTAPP_AfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)
        'Make sure we have the latest version of Act.Framework (after User login) so we access the most current schema.
        ACTFM = ACTAPP.ActFramework
    End Sub
    Private Sub ACTAPP_BeforeLogoff(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
        End Try
    End Sub

#Region " IPlugin Members "

    Private Sub Plugin_OnLoad(ByVal App As Act.UI.ActApplication) Implements Act.UI.IPlugin.OnLoad
        Try
            '--------------------------------------------------------------------------------------------------
            'Plugin is loading, setup Global variables
            '--------------------------------------------------------------------------------------------------

            'Set Global Application and ActFramework variables to the one originating from the Plugin
            ACTAPP = App

            'Make certain GlobalFramework variables get assigned (for use inside the plugin routines)
            ACTFM = App.ActFramework

            ' ACTAPP must be assigned first, because AddHandler on Nothing throws. These are
            ' instance handlers, so ACTAPP holds a reference to this plugin object.
            AddHandler ACTAPP.AfterLogon, AddressOf ACTAPP_AfterLogon
            AddHandler ACTAPP.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub Plugin_OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad
        Try
            RemoveHandler ACTAPP.AfterLogon, AddressOf ACTAPP_AfterLogon
            RemoveHandler ACTAPP.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
