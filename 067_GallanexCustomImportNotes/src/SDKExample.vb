' Connects an import-notes dialog to the Act! host as a plugin. OnLoad keeps the host application
' and framework, subscribes to the logon and logoff events, and builds preferences under a
' per-assembly folder in My Documents. After logon, a Tools menu entry is added that opens the
' import dialog. Before logoff, the same entry is removed. Each handler logs its exceptions
' instead of passing them to the host.
Option Strict Off
Option Explicit On

Imports Act.Framework
Imports Act.UI
Imports Microsoft.VisualBasic
Imports System.Windows
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Gallanex.Common.ImportEngine

Public Class SDKExample
    Implements Act.UI.IPlugin



    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    Friend Preferences As Preferences_GallanexSDK_Custom
    Friend Shared AssemblyInfo As New AssemblyInfo()
    ''' <summary>
    ''' Both AddMenuItem and RemoveMenuItem use this URN, so the two must match for the entry added
    ''' at logon to be removed at logoff.
    ''' </summary>
    Public Const Gallanex_URN_ViewName As String = "act-ui://com.act/application/menu/tools/ACTNotesImport"

    Friend Sub OnLoad(ByVal App As Act.UI.ActApplication)
        HostApplication = App
        HostFramework = App.ActFramework
        AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
        AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff

        Try
            ' The path ends with a backslash, for example MyDocuments\Gallanex
            ' Computing\<AsmName>\; if construction fails, the error is logged and Preferences
            ' stays Nothing.
            Preferences = New Preferences_GallanexSDK_Custom(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Computing\" & AssemblyInfo.AsmName & "\")
        Catch ex As Exception
            LogError.Write(ex, "OnLoad:PreferencesDataSet:New")
        End Try

    End Sub

    ''' <summary>
    ''' The interface entry point only forwards to the Friend OnLoad.
    ''' </summary>
    Private Sub IPlugin_OnLoad(ByVal App As ActApplication) Implements IPlugin.OnLoad
        Me.OnLoad(App)
    End Sub

    Sub OnUnLoad() Implements IPlugin.OnUnload

    End Sub

    Private Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As EventArgs)

        Try
            ' The caption is the product name followed by "...".
            ACTAPPFunctions.AddMenuItem(Gallanex_URN_ViewName, AssemblyInfo.Product & "...", AddressOf OpenImportNotesWizard, HostApplication, 0, True, Nothing)
        Catch ex As Exception
            LogError.Write(ex, "HostApplicationAfterLogon")
        End Try

    End Sub

    Private Sub HostApplicationBeforeLogoff(ByVal Sender As Object, ByVal e As EventArgs)

        Try
            ACTAPPFunctions.RemoveMenuItem(Gallanex_URN_ViewName, HostApplication)
        Catch ex As Exception
            LogError.Write(ex, "HostApplicationBeforeLogoff")
        End Try

    End Sub

    Sub OpenImportNotesWizard()
        Try
            ' Using disposes the form once the modal dialog closes.
            Using ImportNotesForm As New frmImportNotes(HostApplication)
                ImportNotesForm.ShowDialog()
            End Using
        Catch ex As Exception
            LogError.Write(ex, "OpenImportNotesWizard")
        End Try
    End Sub


    Sub OpenAbout()
        Try
            Using AboutForm As New frmAboutBox(HostApplication, HostFramework)
                ' Passing HostApplication as the owner keeps the about box modal over the host
                ' window.
                AboutForm.ShowDialog(HostApplication)
            End Using
        Catch ex As Exception
            LogError.Write(ex, "OpenAbout")
        End Try
    End Sub


End Class
