Imports System.IO
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Classes
Imports System.Reflection
Imports System.Drawing

Partial Public Class SDKExample
    Implements IPlugin


#Region "Membership and App Framework"
    Friend HostApplication As ActApplication
    Friend HostFramework As ActFramework

#End Region

#Region "UI Constants"
    'this constant is what puts the menu item in ACT in the right place	
    Public Const Gallanex_URN_ViewName As String = "act-ui://com.act/application/menu/tools/GallanexSDKExamples"
#End Region

#Region "Preferences"
    Friend Preferences As Preferences_GallanexSDK_Custom
#End Region

#Region "Startup"


    Friend Shared AssemblyInfo As New AssemblyInfo
    Friend Sub OnLoad(ByVal App As Act.UI.ActApplication) Implements Act.UI.IPlugin.OnLoad
        HostApplication = App
        HostFramework = App.ActFramework
        ' The menu item and the data entry handlers are added on every logon and taken away before
        ' every logoff, so they live for one user session only.
        AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
        AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff

        Try
            ' Preferences live under the user's Documents folder, in "Gallanex Computing\<assembly
            ' name>\". If this throws, the error is logged and Preferences stays Nothing, but
            ' loading goes on.
            Preferences = New Preferences_GallanexSDK_Custom(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Computing\" & AssemblyInfo.AsmName & "\")

        Catch ex As Exception
            LogError.Write(ex, "OnLoad:PreferencesDataSet:New")
        End Try
    End Sub

    Public Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad
    End Sub

    Private Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            ACTAPPFunctions.AddMenuItem(Gallanex_URN_ViewName, AssemblyInfo.Product & "...", AddressOf OpenAbout, HostApplication, 0, True, Nothing)
            AddGallanexDataEntryHandlers()
        Catch ex As Exception
            ' Errors are logged, not rethrown, so a failure here never stops the logon.
            LogError.Write(ex, "HostApplicationAfterLogon")
        End Try
    End Sub

    Private Sub HostApplicationBeforeLogoff(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            ' The menu item is removed by the same URN it was added under.
            ACTAPPFunctions.RemoveMenuItem(Gallanex_URN_ViewName, HostApplication)
            RemoveGallanexDataEntryHandlers()
        Catch ex As Exception
            LogError.Write(ex, "HostApplicationBeforeLogoff")
        End Try

    End Sub

#End Region

#Region "Menu and DialogBox calls"

    Public Sub OpenAbout()
        Try
            Using frm As New frmAboutBox
                ' Passing the host window as owner keeps the box modal over the main window.
                frm.ShowDialog(HostApplication)
            End Using

        Catch ex As Exception
            LogError.Write(ex, "OpenAbout")
        End Try

    End Sub


#End Region

#Region "Icons and Images"

    Private Function GetCustomIcon() As Icon
        Try
            Dim ActionIconStream As Stream
            Dim icon As Icon = Nothing

            ' The resource name must match the embedded file's full manifest name exactly, or the
            ' stream is Nothing and the function returns Nothing.
            ActionIconStream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Custom.SDKExample.SDKExample.ico")
            If Not (ActionIconStream Is Nothing) Then
                icon = New Icon(ActionIconStream)
                ActionIconStream.Close()
            End If
            Return icon
        Catch ex As Exception
            Throw ex
        End Try


    End Function

#End Region

#Region "Custom Data Entry Handlers"
    'both data entry helpers are shared events. Dont forget to add handlers on AfterLogin
    'and remove them on BeforeLogoff.


    ''' <summary>
    ''' Add custom event handlers
    ''' </summary>
    ''' <remarks>This sample shows how to add event handlers to extend the
    ''' data entry experience for your users. If you determine you don't need the
    ''' handler, remember to remove it!</remarks>
    Private Sub AddGallanexDataEntryHandlers()
        ' Removing first keeps a repeated logon from attaching the handlers a
        ' second time; RemoveHandler with no matching handler does nothing.
        RemoveGallanexDataEntryHandlers()

        'this is the more important event which lets you hook into literally any field you want.
        AddHandler frmSubEntityItemEditGallanex.CurrentFieldValidating, AddressOf ToolkitEvent_CurrentFieldValidating
        'These two events can be used to change the size of the dialog box
        AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf ToolkitEvent_frmSubEntityItemEditGallanexClose
        AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf ToolkitEvent_frmSubEntityItemEditGallanexOpen

    End Sub
    Private Sub RemoveGallanexDataEntryHandlers()
        RemoveHandler frmSubEntityItemEditGallanex.CurrentFieldValidating, AddressOf ToolkitEvent_CurrentFieldValidating
        RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf ToolkitEvent_frmSubEntityItemEditGallanexClose
        RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf ToolkitEvent_frmSubEntityItemEditGallanexOpen
    End Sub

    Private Sub ToolkitEvent_frmSubEntityItemEditGallanexClose(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolkitEvent_frmSubEntityItemEditGallanexOpen(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
#End Region


End Class
