' Hooks a command wizard into Visual Studio as an add-in. On connection it registers two named
' commands, and on startup it also builds a temporary "Gallanex ACT" menu popup holding a button
' for each; disconnection deletes that popup. Visual Studio sends command state queries to
' QueryStatus and invocations to Exec, and both match the full name built from the add-in ProgID
' plus a constant suffix. OnConnection must run first, because it stores the DTE and add-in
' references those methods read.
Imports Microsoft.VisualStudio.CommandBars
Imports Extensibility
Imports EnvDTE
Imports EnvDTE80
Imports Microsoft.Win32

Public Class Connect
    Implements IDTExtensibility2
    Implements IDTCommandTarget

#Region "Declarations"
#Region "Enumerations"
    Public Enum Language
        VisualBasic
        CSharp
    End Enum
#End Region

#Region "Variables"
    ''' <summary>
    ''' DTE2 root object stored in OnConnection; used for command registration, command bars, the
    ''' debugger and the IDE version lookup.
    ''' </summary>
    Private applicationObject As EnvDTE80.DTE2
    Private addInInstance As EnvDTE.AddIn

    Private myStandardCommandBarControl As CommandBarControl
    Private myToolsCommandBarControl As CommandBarControl
    Private myCodeWindowCommandBarControl As CommandBarControl

    Private myTemporaryToolbar As CommandBar
    ''' <summary>
    ''' Holds the popup built on startup so OnDisconnection can delete it; stays Nothing after a
    ''' UI-setup-only connection.
    ''' </summary>
    Private myTemporaryCommandBarPopup As CommandBarPopup

    ''' <summary>
    ''' Single shared instance created when Connect is first used; AssemblyInfo.FileVersion reaches
    ''' back through this field to find the assembly file location.
    ''' </summary>
    Friend Shared AssemblyInfo As New AssemblyInfo

    ''' <summary>
    ''' Short command names; Visual Studio knows each command as ProgID &amp; "." &amp; name, and
    ''' QueryStatus and Exec compare against that form, so renaming one registers a new command.
    ''' </summary>
    Private Const MY_COMMANDCREATE_NAME As String = "GallanexACTPluginMaker"
    Private Const MY_COMMANDABOUT_NAME As String = "GallanexACTABOUT"
#End Region
#End Region

    Public Sub New()
    End Sub

    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements IDTExtensibility2.OnConnection
        applicationObject = DirectCast(application, DTE2)
        addInInstance = DirectCast(addInInst, AddIn)

        Dim commandCreate As EnvDTE.Command = Nothing
        Dim commandAbout As EnvDTE.Command = Nothing

        Dim toolbarIndex As Integer
        Dim CodeWindowCommandBar As CommandBar = Nothing
        Dim MenuBarCommandBar As CommandBar = Nothing
        Dim ToolsCommandBar As CommandBar = Nothing
        Dim StandardCommandBar As CommandBar = Nothing
        Dim StandardCommandBarControl As CommandBarControl = Nothing
        Dim myStoredControl As CommandBarButton = Nothing


        ' Commands are built in the UI setup pass and, where missing, on every startup; the temporary
        ' menu popup on every startup only, as Visual Studio unloads the add-in after the UI setup
        ' pass. In every other connect mode this method just stores the DTE and add-in references.
        If connectMode = ext_ConnectMode.ext_cm_UISetup OrElse connectMode = ext_ConnectMode.ext_cm_Startup OrElse connectMode = ext_ConnectMode.ext_cm_AfterStartup Then
            Try
                ' Commands.Item throws when the name is not registered; the empty Catch leaves
                ' commandCreate Nothing so the block below registers it, and an existing command
                ' is reused rather than added twice.
                commandCreate = applicationObject.Commands.Item(addInInstance.ProgID & "." & MY_COMMANDCREATE_NAME)
            Catch
            End Try

            If commandCreate Is Nothing Then
                ' Passing True for MSOButton makes 1102 an Office toolbar face id; the status
                ' flags are separate bits, so adding them equals combining them.
                commandCreate = applicationObject.Commands.AddNamedCommand( _
                    addInInstance, _
                    MY_COMMANDCREATE_NAME, _
                    "ACT Plugin builder...", _
                    "Opens the wziard to build a plugin for Sage ACT!", _
                    True, _
                    1102, _
                    Nothing, _
                    CType(vsCommandStatus.vsCommandStatusSupported, Integer) + CType(vsCommandStatus.vsCommandStatusEnabled, Integer))
            End If

            Try
                commandAbout = applicationObject.Commands.Item(addInInstance.ProgID & "." & MY_COMMANDABOUT_NAME)
            Catch
            End Try
            If commandAbout Is Nothing Then
                ' Passing False here makes 112 a bitmap resource id rather than an Office face id.
                commandAbout = applicationObject.Commands.AddNamedCommand( _
                    addInInstance, _
                    MY_COMMANDABOUT_NAME, _
                    "About Gallanex...", _
                    "Opens the About form.", _
                    False, _
                    112, _
                    Nothing, _
                    CType(vsCommandStatus.vsCommandStatusSupported, Integer) + CType(vsCommandStatus.vsCommandStatusEnabled, Integer))
            End If
            ' The UI setup pass ends here, before any command bar is touched.
            If connectMode = ext_ConnectMode.ext_cm_UISetup Then Exit Sub
            StandardCommandBar = DirectCast(applicationObject.CommandBars.Item("Standard"), CommandBar)
            MenuBarCommandBar = DirectCast(applicationObject.CommandBars.Item("MenuBar"), CommandBar)
            ToolsCommandBar = DirectCast(applicationObject.CommandBars.Item("Tools"), CommandBar)
            CodeWindowCommandBar = DirectCast(applicationObject.CommandBars.Item("Code Window"), CommandBar)

            ' The Tools bar's parent is the control that hosts it on the menu bar; the popup goes
            ' one slot after it, so with that control at index 8 the popup lands at 9.
            StandardCommandBarControl = DirectCast(ToolsCommandBar.Parent, CommandBarControl)
            toolbarIndex = StandardCommandBarControl.Index + 1

            ' Temporary:=True keeps the host from saving the popup, which is why it is rebuilt on
            ' each startup.
            myTemporaryCommandBarPopup = DirectCast(MenuBarCommandBar.Controls.Add(MsoControlType.msoControlPopup, System.Type.Missing, System.Type.Missing, toolbarIndex, True), CommandBarPopup)

            myTemporaryCommandBarPopup.CommandBar.Name = "MyTemporaryCommandBarPopup"
            myTemporaryCommandBarPopup.Caption = "Gallanex ACT"
            ' Both buttons are inserted at position 1, so the later create-command button pushes
            ' About down and appears first.
            commandAbout.AddControl(myTemporaryCommandBarPopup.CommandBar, 1)
            commandCreate.AddControl(myTemporaryCommandBarPopup.CommandBar, 1)

            myTemporaryCommandBarPopup.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Fills statusOption only when no status text is requested; both add-in commands always report
    ''' enabled and supported, and any other name reports unsupported.
    ''' </summary>
    Public Sub QueryStatus(ByVal cmdName As String, ByVal neededText As EnvDTE.vsCommandStatusTextWanted, ByRef statusOption As EnvDTE.vsCommandStatus, ByRef commandText As Object) Implements IDTCommandTarget.QueryStatus
        If neededText = vsCommandStatusTextWanted.vsCommandStatusTextWantedNone Then
            If cmdName = addInInstance.ProgID & "." & MY_COMMANDABOUT_NAME Then
                statusOption = CType(vsCommandStatus.vsCommandStatusEnabled + vsCommandStatus.vsCommandStatusSupported, vsCommandStatus)
            ElseIf cmdName = addInInstance.ProgID & "." & MY_COMMANDCREATE_NAME Then
                statusOption = CType(vsCommandStatus.vsCommandStatusEnabled + vsCommandStatus.vsCommandStatusSupported, vsCommandStatus)
            Else
                statusOption = vsCommandStatus.vsCommandStatusUnsupported
            End If
        End If
    End Sub

    Public Sub OnDisconnection(ByVal disconnectMode As ext_DisconnectMode, ByRef custom As System.Array) Implements IDTExtensibility2.OnDisconnection
        ' The Nothing check covers connections where no popup was built, and clearing the field
        ' prevents a second Delete.
        If myTemporaryCommandBarPopup IsNot Nothing Then
            myTemporaryCommandBarPopup.Delete()
            myTemporaryCommandBarPopup = Nothing
        End If

    End Sub

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements IDTExtensibility2.OnAddInsUpdate

    End Sub

    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements IDTExtensibility2.OnStartupComplete

    End Sub

    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements IDTExtensibility2.OnBeginShutdown

    End Sub

    Public Sub Exec(ByVal commandName As String, ByVal ExecuteOption As EnvDTE.vsCommandExecOption, ByRef VariantIn As Object, ByRef VariantOut As Object, ByRef Handled As Boolean) Implements IDTCommandTarget.Exec
        ' Handled stays False unless the option is DoDefault and the name matches one of the two
        ' commands.
        Handled = False

        If ExecuteOption = vsCommandExecOption.vsCommandExecOptionDoDefault Then

            If commandName = addInInstance.ProgID & "." & MY_COMMANDABOUT_NAME Then
                Handled = True
                Dim mform As New frmAboutBox()
                mform.ShowDialog()

            ElseIf commandName = addInInstance.ProgID & "." & MY_COMMANDCREATE_NAME Then
                Handled = True
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                ' Call the project wizard form
                Dim mform As New frmSolutionWizard(applicationObject, GetVisualStudioProjectsFolder())
                ' Only a Yes result from the wizard counts as a created plugin; any other result
                ' ends Exec without prompting.
                If mform.ShowDialog() = System.Windows.Forms.DialogResult.Yes Then

                    If System.Windows.Forms.MessageBox.Show("Your plugin has been created." & vbCr & vbCr & _
                                 " Debug it now?", "Gallanex Computing", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then

                        ' Make sure that ACT is closed...
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        Dim res As Boolean
                        res = True
                        Dim iCount As Integer = 0
                        ' Polls once per second for a process named ACTSage and blocks the calling
                        ' thread meanwhile; after 1001 polls, roughly 17 minutes, res becomes
                        ' False and debugging is not started.
                        While IsRunning("ACTSage")
                            System.Threading.Thread.Sleep(1000)
                            iCount += 1
                            If iCount > 1000 Then
                                res = False
                                Exit While
                            End If
                        End While
                        If res Then
                            ' Starts debugging the current solution; True makes the call wait
                            ' until the debugger breaks or the session ends.
                            applicationObject.Debugger.Go(True)
                        Else
                            System.Windows.Forms.MessageBox.Show("Please manually close Sage ACT! before running this project" & vbCr & vbCr & _
                                "Thanks you!", "Gallanex Computing", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1)
                        End If
                        ' Restores the normal cursor once the wait and the debugger launch have
                        ' finished.
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the key Software\Microsoft\VisualStudio\&lt;version&gt; under HKEY_CURRENT_USER from
    ''' the IDE version and returns its VisualStudioProjectsLocation value, which Exec hands to the
    ''' wizard as the projects folder.
    ''' </summary>
    Private Function GetVisualStudioProjectsFolder() As String
        ' Needed to locate the Visual Studio registry key...
        Dim key As RegistryKey

        ' Alter the Visual Studio Version number depending on IDE version
        Dim sVer As String = ""
        ' Maps the DTE version string to the registry key name, e.g. "7.10" becomes "7.1"; any
        ' other version leaves sVer empty, so the path ends at the VisualStudio key itself.
        Select Case applicationObject.Version
            Case "7.00"
                sVer = "7.0"
            Case "7.10"
                sVer = "7.1"
            Case "8.0" ' Needed for VS2005 compatibility
                sVer = "8.0"
            Case "9.0" ' Needed for VS2008 compatibility
                sVer = "9.0"
            Case "10.0" ' Needed for VS2010 compatibility
                sVer = "10.0"
        End Select

        ' HKEY_CURRENT_USER\Software\Microsoft\VisualStudio\9.0\General
        key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\VisualStudio\" & sVer)
        ' A missing key yields an empty string instead of Nothing.
        If key Is Nothing Then Return String.Empty

        ' Convert.ToString turns a missing value into an empty string, so callers always get a
        ' non-null path.
        Dim path As String = Convert.ToString(key.GetValue("VisualStudioProjectsLocation"))
        key.Close()

        Return path
    End Function

#Region "Helper Functions"
    ''' <summary>
    ''' Matches process names case-insensitively by upper-casing both sides; ProcessName carries no
    ''' file extension, so callers pass the bare name.
    ''' </summary>
    Public Shared Function IsRunning(ByVal sProcess As String) As Boolean

        Try

            For Each obj As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses

                If obj.ProcessName.ToUpper = sProcess.ToUpper Then
                    Return True
                End If

            Next

            Return False
        Catch ex As Exception
            ' Exceptions from process enumeration are passed on to the caller rather than treated
            ' as not running.
            Throw ex
        End Try

    End Function

#End Region
End Class
