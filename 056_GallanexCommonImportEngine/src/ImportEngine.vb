' Connects the plugin to the host application and handles its menu commands. On load it stores the
' host in a shared field, subscribes to the logon and logoff events, and builds a preferences
' object rooted in a folder under the user's Documents. After logon it runs the handler
' registration routine. On unload it detaches the logon and logoff handlers. A command whose key
' equals the assembly name opens a picker for .xls files, hands the chosen path to a DataManager
' and then refreshes the generic view. Every handler reads the Shared fields, so OnLoad must run
' first.
Imports System.Windows.Forms
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities

Partial Public Class ImportEngine
    Implements Act.UI.IPlugin

    ''' <summary>
    ''' Set by OnLoad and read by every later handler, so it stays Nothing until the host calls the
    ''' plugin's load entry.
    ''' </summary>
    Friend Shared HostApplication As Act.UI.ActApplication
    Friend Shared ACTFM As Act.Framework.ActFramework
    Friend Shared AssemblyInfo As New Gallanex.Common.ImportEngine.AssemblyInfo
    Public Const Gallanex_URN_ViewName As String = "act-ui://com.act/application/menu/tools/GallanexSDK_Custom_ImportEngine"
    Friend Shared Preferences As Gallanex.Common.Classes.Preferences_GallanexSDK_Custom
    ''' <summary>
    ''' Shared entity name given to DataManager each time an import runs.
    ''' </summary>
    Friend Shared gStrEntityName As String

    Friend Sub OnLoad(ByVal App As Act.UI.ActApplication)
        HostApplication = App
        ' Subscribing at load time, before any user logs on, lets ACTAPP_AfterLogon register the
        ' remaining handlers once a session exists.
        AddHandler HostApplication.AfterLogon, AddressOf ACTAPP_AfterLogon
        AddHandler HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff

        Try
            ' If creating the preferences throws, the error is logged and swallowed, so loading
            ' still finishes and Preferences stays Nothing.
            Preferences = New Classes.Preferences_GallanexSDK_Custom(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.Common.ImportEngine\")
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OnLoad:PreferencesDataSet:New")
        End Try

    End Sub

    Private Sub ACTAPP_AfterLogon(ByVal Sender As Object, ByVal e As EventArgs)
        Try
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_AfterLogon")
        End Try
        ' This call sits outside the Try block, so an exception raised during handler registration
        ' is not logged here.
        AddHandlers()
    End Sub 'ACTAPP_AfterLogon

    Private Sub ACTAPP_BeforeLogoff(ByVal Sender As Object, ByVal e As EventArgs)
    End Sub 'ACTAPP_BeforeLogoff

#Region "Triggers"
    '------------------------------------------------------------------
    Private Sub AddHandlers()
        RemoveHandlers()
    End Sub
    '------------------------------------------------------------------
    Private Sub RemoveHandlers()
    End Sub
    '------------------------------------------------------------------
    Private Sub Toolkit_CustomEntityItemBeforeEdit(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
        Try
        Catch ex As Exception
        End Try
    End Sub
    '------------------------------------------------------------------
    Private Sub Toolkit_CustomViewBeforeNew(ByVal sender As Object, ByVal e As CustomViewEventArgs)
    End Sub
    '------------------------------------------------------------------
    Private Sub Toolkit_CustomTabBeforeNew(ByVal sender As Object, ByVal e As CustomViewEventArgs)
    End Sub
    '------------------------------------------------------------------
    Private Sub Toolkit_CustomViewLoaded(ByVal sender As Object, ByVal e As CustomViewEventArgs)
        Try
        Catch ex As Exception
        End Try
    End Sub
    '------------------------------------------------------------------
    Private Sub Toolkit_Event_After_New(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    End Sub
    '------------------------------------------------------------------
    Private Sub Toolkit_CustomViewAfterNew(ByVal sender As Object, ByVal e As CustomViewEventArgs)
    End Sub
    '------------------------------------------------------------------
    Private Sub Toolkit_CustomTabLoaded(ByVal sender As Object, ByVal e As CustomViewEventArgs)
    End Sub
    '------------------------------------------------------------------
#End Region


    ''' <summary>
    ''' CommandKey is compared with the assembly name first. The menu keys listed after it match but
    ''' run no code. Any exception from the import branch is shown to the user in an error box
    ''' rather than logged.
    ''' </summary>
    Private Sub Toolkit_EventCommandClick(ByVal sender As Object, ByVal CommandKey As String, ByVal usrViewGeneric As usrViewGeneric, ByVal canceled As Boolean)
        Try
            Select Case CommandKey
                Case AssemblyInfo.AsmName
                    Dim strPath As String
                    strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                    Dim dlg As New OpenFileDialog
                    dlg.Filter = "Excel (*.xls)|*.xls"
                    dlg.InitialDirectory = strPath
                    ' Cancelling the dialog skips both the DataManager creation and the list
                    ' refresh.
                    If dlg.ShowDialog() = DialogResult.OK Then

                        ' The constructor receives the selected file path, the host application
                        ' and the shared entity name.
                        Dim dm As New DataManager(dlg.FileName, HostApplication, gStrEntityName)

                        ' The refresh runs only after OK, once the DataManager has been
                        ' constructed.
                        usrViewGeneric.RefreshList(True)
                    End If
                Case "mnuEntity"
                Case "mnuEntityNew"
                Case "mnuEntityDuplicate"
                Case "mnuEntityDelete"
                Case "mnuViewToolbar"
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the about box modally, owned by the host window. Using disposes the form when it
    ''' closes, and any error is logged rather than raised.
    ''' </summary>
    Public Sub OpenAbout(ByVal Text As String)
        Try
            Using frmAbout As New frmAboutBox
                frmAbout.ShowDialog(HostApplication)
            End Using
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpenAbout")
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the same two handlers that OnLoad attached, using the HostApplication stored at
    ''' load.
    ''' </summary>
    Public Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad
        RemoveHandler HostApplication.AfterLogon, AddressOf ACTAPP_AfterLogon
        RemoveHandler HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff
    End Sub

End Class
