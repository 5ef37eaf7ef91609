' Acts as the plugin entry point for the Act! host. On load, it can append a debug banner to the
' error log. It then stores the host application and framework in shared fields and subscribes to
' logon, logoff and view-change events. On unload, it removes those same handlers. The shared
' fields let other code reach the host once OnLoad has run.
Imports System, System.IO
Imports System.Data.SQLClient
Imports Act.Framework
Imports Act.UI

Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.DocEngine.Generic
Imports Gallanex.Common.DocEngine.Tags
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities


Public Class Toolkit : Implements IPlugin
    ''' <summary>
    ''' This stays Nothing until OnLoad assigns it, and UnLoad depends on it to detach the handlers.
    ''' </summary>
    Friend Shared HostApplication As ActApplication
    Friend Shared HostFrameWork As ActFramework
    Friend Shared AssemblyInfo As AssemblyInfo = New AssemblyInfo

    Private Sub FirstUse(ByVal HostApplication As ActApplication) Implements Act.UI.IPlugin.OnLoad
        Try
            ' BetaRelease is constant False, so this logging block is skipped.
            If AssemblyInfo.BetaRelease Then
                ' FileMode.Append creates the file if it is missing and requires write-only
                ' access, which is why FileAccess.Write is passed.
                Dim oWriter As New System.IO.FileStream(Gallanex.Common.Utilities.LogError.DisplayErrorsFileName, System.IO.FileMode.Append, System.IO.FileAccess.Write)
                Dim sw As StreamWriter
                sw = New StreamWriter(oWriter)
                sw.BaseStream.Seek(0, SeekOrigin.End)
                sw.WriteLine("-------------------------------------------------")
                sw.WriteLine(AssemblyInfo.Product + " onload event debug=ON  " + DateAndTime.Now.ToLongDateString)
                sw.Close()
            End If
        Catch ex As Exception
            ' A failure while logging is recorded and swallowed, so event registration below still
            ' runs.
            Gallanex.Common.Utilities.LogError.Write(ex, "OnLoad:AssemblyInfo.BetaRelease ")
        End Try

        'LOGIC - Register ACT! events

        Try
            ' The parameter shadows the shared field, so the Toolkit qualifier is required to
            ' assign the shared one.
            Toolkit.HostApplication = HostApplication
            HostFrameWork = HostApplication.ActFramework

            ' UnLoad removes handlers built from the same instance methods; each RemoveHandler
            ' must name exactly the same method for the delegates to match.
            AddHandler HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff
            AddHandler HostApplication.AfterLogon, AddressOf ACTAPP_AfterLogon
            AddHandler HostApplication.CurrentViewChanged, AddressOf Views.RaiseEventViewChangedACT


        Catch ex As Exception

        End Try

    End Sub

    Private Sub UnLoad() Implements Act.UI.IPlugin.OnUnLoad

        Try
            ' If OnLoad failed before HostApplication was set, this line throws on Nothing, and
            ' the empty Catch swallows the exception.
            RemoveHandler Toolkit.HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff
            RemoveHandler Toolkit.HostApplication.AfterLogon, AddressOf ACTAPP_AfterLogon
            RemoveHandler Toolkit.HostApplication.CurrentViewChanged, AddressOf Views.RaiseEventViewChangedACT

        Catch ex As System.Exception

        End Try

    End Sub


    ''' <summary>
    ''' Forwards to the shared AfterLogon so the logon logic can run without a Toolkit instance.
    ''' </summary>
    Friend Sub ACTAPP_AfterLogon(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        AfterLogon()
    End Sub

    Friend Shared Sub AfterLogon()

        Try

        Catch ex As System.Exception

        End Try
    End Sub

    Friend Sub ACTAPP_BeforeLogoff(ByVal Sender As System.Object, ByVal e As System.EventArgs)
    End Sub

End Class
