' Adds label printing to the Act! host and manages its own licensing state. OnLoad keeps the host
' application and framework, hooks the logon, logoff and view-change events, loads preferences and
' adds a resolver for the SkiaSharp assemblies. After each logon it works out the session type and
' registration folder, may exclude the user through a per-database user list, builds the
' Registration object, derives ProductMode and adds the About menu item. Each view change adds a
' "Labels" toolbar button and registers the two label commands, both of which open frmDymo. The
' UserExcluded flag set at logon stops that toolbar work, and logoff removes the menu item and
' ends matching processes.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Activities
Imports Gallanex.Common.Utilities.Dates
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.Preferences
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.UI.Core
Imports Gallanex.Common.Classes
Imports Gallanex.Common.WebService

''' <summary>
''' The host calls OnLoad once when the plugin is loaded and OnUnLoad when it is unloaded. Every
''' other entry point is an event or command handler wired up from those two, or from AfterLogon.
''' </summary>
Public Class GallanexDymo
    Implements Act.UI.IPlugin

    ''' <summary>
    ''' Both host references are set in OnLoad, and every handler below reads them, so they must be
    ''' set before any event fires.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Each command URN is also a menu path. GetParentControlURN cuts it at the last slash to find
    ''' the parent menu, so ".../menu/tools/DYMOREPORTAbouts" lands under ".../menu/tools".
    ''' </summary>
    Private URN_DYMOREPORT As String = "act-ui://com.act/application/menu/tools/DYMOREPORT"
    Private URN_DYMOREPORTLIST As String = "act-ui://com.act/application/menu/tools/DYMOREPORTLIST"
    Private URN_DYMOREPORTABOUT As String = "act-ui://com.act/application/menu/tools/DYMOREPORTAbouts"
    Private AssemblyInfo As New AssemblyInfoEx
    ''' <summary>
    ''' One bitmap is shared by the About menu button and every toolbar button, passed as both image
    ''' arguments.
    ''' </summary>
    Private ACTReportIconImage As Drawing.Image = Images.GetEmbeddedBitmapTransparent("Dymo.bmp")

    ''' <summary>
    ''' Built by PreferencesLoad during OnLoad and handed to every frmDymo the commands open.
    ''' </summary>
    Friend Preferences As Preferences_Impact
    ''' <summary>
    ''' Constant key for every product lookup in AfterLogon and for the Registration object.
    ''' </summary>
    Private Const PluginMode As GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.Impact
    ''' <summary>
    ''' Starts as WorkStation and is worked out again at every logon from the SessionName
    ''' environment variable.
    ''' </summary>
    Private SessionType As GallanexEnumorators.SessionType = GallanexEnumorators.SessionType.WorkStation
    ''' <summary>
    ''' Once this is Registered, both AfterLogon and AboutDymo skip the registration query, and no
    ''' code here resets it between logons.
    ''' </summary>
    Private ProductMode As GallanexEnumorators.ProductMode
    Private Registration As Gallanex.Common.WebService.Registration
    Public ApplicationMode As GallanexEnumorators.ApplicationMode = GallanexEnumorators.ApplicationMode.WorkStation
    Private ProductIsSubscription As Boolean = False
    ''' <summary>
    ''' Set at logon when the user list rules the user out. CurrentViewChanged then returns at once,
    ''' so no toolbar buttons appear.
    ''' </summary>
    Private UserExcluded As Boolean = False


#Disable Warning BC60000
    ''' <summary>
    ''' Only tested for Nothing in ACTAPP_BeforeLogoff. AfterLogon replaces it with a new instance
    ''' each time, and procDymoName without its extension is the prefix matched there.
    ''' </summary>
    Private procDymo As New Process
    Private procDymoName As String = "DYMO.ACT.exe"


#Enable Warning BC60000
    '/////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub OnLoad(ByVal App As Act.UI.ActApplication) Implements Act.UI.IPlugin.OnLoad
        ' Any exception in this block is discarded without a log or message. Every step after the
        ' failing one is skipped.
        Try
            HostApplication = App
            HostFramework = App.ActFramework

            AddHandler HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff
            AddHandler HostApplication.AfterLogon, AddressOf ACTAPP_AfterLogon
            AddHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged

            ' PreferencesLoad reads HostFramework, so it must come after that field is set. If no
            ' one is logged on yet, it uses an empty workgroup and the "_Startup" database name.
            PreferencesLoad()


            ' Added last, so an exception above leaves the SkiaSharp resolver unregistered.
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CurrentDomain_AssemblyResolve

        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' The runtime calls this only after its own probing fails. Two SkiaSharp assemblies are served
    ''' from the host's Plugins folder; for any other name it returns Nothing, and the load fails as
    ''' usual. args.Name is a full display name such as "SkiaSharp, Version=..., Culture=neutral",
    ''' and AssemblyName.Name keeps only "SkiaSharp".
    ''' </summary>
    Private Function CurrentDomain_AssemblyResolve(ByVal sender As Object, ByVal args As System.ResolveEventArgs) As System.Reflection.Assembly
        ' args.name - looks like it referenced assembly name and info
        Dim asmName As System.Reflection.AssemblyName = New System.Reflection.AssemblyName(args.Name)
        Dim path As String = System.Windows.Forms.Application.StartupPath & "\Plugins\SkiaSharp.Views.Desktop.dll"
        ' This branch matches any simple name containing the text, while the SkiaSharp branch
        ' below needs an exact match.
        If asmName.Name.Contains("SkiaSharp.Views.Desktop") Then
            If IO.File.Exists(path) = False Then
                ' The message can show again on each further request for the assembly, because
                ' every missing-file case returns Nothing and the runtime keeps failing the load.
                System.Windows.Forms.MessageBox.Show("File is missing: " & vbCr & vbCr & path, "Dymo")
                Return Nothing
            End If
            ' LoadFrom binds by file path, so the copy in Plugins is used whatever version was
            ' asked for.
            Return System.Reflection.Assembly.LoadFrom(path)
        ElseIf asmName.Name = "SkiaSharp" Then
            Dim path2 As String = System.Windows.Forms.Application.StartupPath & "\Plugins\SkiaSharp.dll"
            If IO.File.Exists(path2) = False Then
                System.Windows.Forms.MessageBox.Show("File is missing: " & vbCr & vbCr & path2, "Dymo")
                Return Nothing
            End If
            Return System.Reflection.Assembly.LoadFrom(path2)
        Else
            Return Nothing
        End If
    End Function

    '------------------------------------------------------------------------------------------------------------------
    ' ACCEPTS:     Key and Value pair that goes into commented tag in XML 
    ' RETURNS:     Boolean if successfull = true        
    '------------------------------------------------------------------------------------------------------------------
    ' <add key="Blogs" value="notetotheusers" />
    Friend Shared Function SetSetting(ByVal Key As String, ByVal Value As String) As Boolean
        ' Despite its name, bolterror becomes True only after the save and refresh both succeed.
        ' There is no Catch, so any exception goes to the caller instead of producing False.
        Dim bolterror As Boolean = False
        Try
            ' ConfigurationUserLevel.None opens the executable's own application config, not a
            ' per-user file.
            Dim config As System.Configuration.Configuration = Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)
            ' Removing first and then adding makes this an insert-or-replace. Removing a key that
            ' is absent does nothing.
            config.AppSettings.Settings.Remove(Key)
            Dim KeyValueElement As New Configuration.KeyValueConfigurationElement(Key, Value)
            config.AppSettings.Settings.Add(KeyValueElement)
            ' Modified writes only changed sections. RefreshSection drops the cached appSettings,
            ' so later reads through ConfigurationManager see the new value.
            config.Save(System.Configuration.ConfigurationSaveMode.Modified)
            Configuration.ConfigurationManager.RefreshSection("appSettings")
            bolterror = True
        Finally
        End Try
        Return bolterror

    End Function
    '////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad
        ' Only the three host events are unhooked. The AssemblyResolve handler added in OnLoad
        ' stays attached to the AppDomain.
        RemoveHandler HostApplication.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff
        RemoveHandler HostApplication.AfterLogon, AddressOf ACTAPP_AfterLogon
        RemoveHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged

    End Sub
    '****************************************************************************************************
    Friend Sub ACTAPP_BeforeLogoff(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            ' This uses the shared helper from the common library rather than this class's
            ' RemoveMenuItem, so no message box appears here on failure.
            Gallanex.Common.Classes.ACTAPPFunctions.RemoveMenuItem(URN_DYMOREPORTABOUT, HostApplication)

            ' ProcessName has no extension, hence GetFileNameWithoutExtension. Every process in this
            ' session whose name starts with "DYMO.ACT" is ended, not only one started here. A Kill
            ' that throws is logged and the loop goes on.
            If procDymo IsNot Nothing Then
                Dim Processes() As Process = System.Diagnostics.Process.GetProcesses()
                For Each Proc As Process In Processes
                    Try
                        ' For example, procDymoName "DYMO.ACT.exe" gives the prefix "DYMO.ACT".
                        ' Reading another process's properties can throw, which the per-process
                        ' Try absorbs.
                        If Proc.SessionId = System.Diagnostics.Process.GetCurrentProcess().SessionId AndAlso Proc.ProcessName.StartsWith(IO.Path.GetFileNameWithoutExtension(procDymoName)) Then
                            Proc.Kill()
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "BeforeLogoff:Kill")
                    End Try
                Next
            End If

            System.Diagnostics.Process.GetProcessesByName("Notepad.exe")
            '----------------------------------------------------------------------------------------

            '--------------------------------------------------------------------------
        Catch ex As Exception
        End Try

    End Sub
    Private Sub ACTAPP_AfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try

            If IO.File.Exists(LogError.DisplayErrorsFileName) Then
                If Not IO.File.Exists("C:\GallanexDebug.txt") Then
                    If MessageBox.Show("Dymo diagnostics is currently ON. This may cause a slower performance." & vbCr & vbCr &
                                    "Do you want to turn OFF diagnostics?", "Dymo Labels for Act!", MessageBoxButtons.YesNo,
                                                              MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        IO.File.Delete(LogError.DisplayErrorsFileName)

                    End If
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "Diagnostics:Startup")
        End Try

        Try
            ' Both are reset at each logon so state from an earlier session does not carry over.
            procDymo = New Process()
            UserExcluded = False

            ' All product identity values come from the PluginMode constant and are passed on to
            ' the Registration object.
            Dim SKU As String = CStr(Gallanex.Common.Utilities.GallanexEnumorators.GetProductSKU(PluginMode))
            Dim ProductName As String = CStr(Gallanex.Common.Utilities.GallanexEnumorators.GetProductName(PluginMode))
            Dim RegistrationFile As String = CStr(Gallanex.Common.Utilities.GallanexEnumorators.GetProductRegistrationFile(PluginMode))
            Dim Description As String = CStr(Gallanex.Common.Utilities.GallanexEnumorators.GetProductDescription(PluginMode))
            Dim Webpage As String = CStr(Gallanex.Common.Utilities.GallanexEnumorators.GetProductWebAboutPage(PluginMode))

            Dim RegistrationPath As String = String.Empty
            Dim TrialmarkerName As String = String.Empty


            Try
                ' This default path may be replaced below, depending on the session type.
                RegistrationPath = Gallanex.Common.WebService.Registration.GetRegistrationDataPath(AssemblyInfo.FileNamePlugin)
                TrialmarkerName = GetRegTrialMarkerNameAndPath()
                Try


                    ' The first three letters of SessionName, upper-cased, pick the session type:
                    ' "ICA..." gives Citrix, "RDP-Tcp#2" gives "RDP", and "Console" gives "CON". A
                    ' value shorter than three characters makes Substring throw, so the outer
                    ' Catch chooses the type by OS kind instead.
                    If Environment.GetEnvironmentVariable("SessionName") IsNot Nothing Then
                        Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                            Case "ICA"
                                SessionType = GallanexEnumorators.SessionType.Citrix
                            Case "RDP"
                                Try
                                    ' Under RDP, a server OS means terminal services with the
                                    ' per-user roaming AppData folder. A client OS counts as a
                                    ' workstation and uses the machine-wide CommonApplicationData
                                    ' folder.
                                    If OSInfo.GetIsOSServer Then
                                        SessionType = GallanexEnumorators.SessionType.TerminalServices
                                        RegistrationPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & "\Gallanex Impact V11" & "\" & AssemblyInfo.FileNamePlugin & "\"
                                    Else
                                        SessionType = GallanexEnumorators.SessionType.WorkStation
                                        RegistrationPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & "\Gallanex Impact V11" & "\" & AssemblyInfo.FileNamePlugin & "\"
                                    End If
                                Catch ex As Exception
                                    ' If the OS check itself fails, terminal services is assumed.
                                    ' The path is then set by the non-workstation block below.
                                    SessionType = GallanexEnumorators.SessionType.TerminalServices
                                End Try

                            Case "CON"
                                SessionType = GallanexEnumorators.SessionType.WorkStation
                            Case Else
                                SessionType = GallanexEnumorators.SessionType.WorkStation
                        End Select

                    Else
                        SessionType = GallanexEnumorators.SessionType.WorkStation
                    End If
                Catch ex As Exception
                    ' Fallback when reading SessionName fails: a server OS is taken to be terminal
                    ' services, anything else a workstation.
                    If OSInfo.GetIsOSServer Then
                        SessionType = GallanexEnumorators.SessionType.TerminalServices

                    Else
                        SessionType = GallanexEnumorators.SessionType.WorkStation
                    End If

                    LogError.Write(ex, "GetEnvironmentVariable:SessionName")

                End Try


                ' Every non-workstation session ends up with the per-user roaming AppData folder,
                ' whatever was assigned above.
                If SessionType <> GallanexEnumorators.SessionType.WorkStation Then
                    RegistrationPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & "\Gallanex Impact V11" & "\" & AssemblyInfo.FileNamePlugin & "\"
                    Try

                        ' The optional list file is named SKU.Database.Users under the
                        ' ServerConfig folder. If the file is absent, every user goes on.
                        Dim DailyUsers As New Gallanex.Common.GridEx.Rules
                        Dim XMLPath As String = Application.StartupPath & "\" & "\Plugins" & "\Gallanex Computing" & "\Gallanex.Common.ServerConfig" & "\" & SKU & "." & HostFramework.CurrentDatabase & ".Users"
                        If IO.File.Exists(XMLPath) Then
                            DailyUsers = Gallanex.Common.Classes.Activities.LoadCalendarAvailUsersFromXML(HostFramework, XMLPath, GallanexEnumorators.EntityTabMode.Contact)
                            Dim bolIsUser As Boolean = False
                            ' The user passes only when a row's Key equals their own contact
                            ' record ID as a string and isEnabled is True. Exit Sub then skips
                            ' registration and the menu.
                            For Each row As DataRow In DailyUsers.Tables(0).Rows
                                If row("Key") = CType(HostFramework.Contacts.GetMyRecord, Act.Framework.MutableEntities.MutableEntity).ID.ToString And
                                     row("isEnabled") = True Then
                                    bolIsUser = True
                                    Exit For
                                End If
                            Next
                            If bolIsUser = False Then
                                UserExcluded = True
                                Exit Sub
                            End If
                        End If
                    Catch ex As Exception
                        ' A list that cannot be read or compared also excludes the user, so
                        ' CurrentViewChanged adds nothing for them.
                        LogError.Write(ex, "")
                        'User list is invalid in SKU.DataBase.Users  Terminating plugin.
                        UserExcluded = True
                        Exit Sub
                    End Try
                End If

                ' Registration is tied to the logged-on user's own contact record and to the
                ' session-specific path chosen above.
                Registration = New Gallanex.Common.WebService.Registration(HostFramework.Contacts.GetMyRecord,
                                                                               Images.GetEmbeddedBitmap("Gallanex.UI.Impact.bmp"),
                                                                               PluginMode, SKU, AssemblyInfo.FileVersion,
                                                                               ProductName, AssemblyInfo.FileNamePlugin,
                                                                               RegistrationFile, Description, Webpage,
                                                                               AssemblyInfo.BetaRelease, AssemblyInfo.NetworkVersion,
                                                                               RegistrationPath, TrialmarkerName)
                ' Expired is folded into Locked, so later code sees only one non-working state.
                If ProductMode <> GallanexEnumorators.ProductMode.Registered Then

                    ProductMode = Registration.GetRegistrationMode(HostApplication, True)
                    ProductIsSubscription = Registration.IsSubscription
                End If
                If ProductMode = GallanexEnumorators.ProductMode.Expired Then
                    ProductMode = GallanexEnumorators.ProductMode.Locked
                End If


            Catch ex As Exception
                LogError.Write(ex, "AfterLogon:GetEnvironmentVariable")
            End Try

            ' Still reached when the registration block above throws, since its Catch only logs.
            ' An excluded user never gets here.
            Addmenus()

        Catch ex As Exception
            LogError.Write(ex, "Error ACTAPP_AfterLogon")
            MessageBox.Show(ex.Message, "Error ACTAPP_AfterLogon", MessageBoxButtons.OK)
        End Try
    End Sub
    Private Sub Addmenus()
        ' Only the About entry goes into the menu. The label commands are wired from
        ' CurrentViewChanged.
        AddMenuItem(URN_DYMOREPORTABOUT, "Dymo", New Act.UI.CommandHandler(AddressOf AboutDymo))
    End Sub
    ''' <summary>
    ''' An existing item with the same URN is removed first, so repeated logons do not stack
    ''' duplicate buttons. The parent menu comes from the URN, and the command and button share that
    ''' URN, which links a click to Handler.
    ''' </summary>
    Public Sub AddMenuItem(ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler)
        Try
            If MenuItemExists(urn) Then
                RemoveMenuItem(urn)
            End If
            Dim newMenu As CommandBarControl = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn))
            Dim newButton As CommandBarButton = New CommandBarButton(MenuText, MenuText, Nothing, urn, ACTReportIconImage, ACTReportIconImage)
            newButton.DisplayStyle = CommandBarControl.ItemDisplayStyle.IconAndText
            HostApplication.RegisterCommand(urn, Handler, Act.UI.RegisterType.Popup)

            newMenu.AddSubItem(newButton)

        Catch ex As Exception
            LogError.Write(ex, "Error AddMenuItem")
            MessageBox.Show(ex.Message, "Error AddMenuItem", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Looks the URN up directly in the "Connected Menus" control collection. After an exception it
    ''' logs, shows the message and falls through, returning False, the default for a Boolean
    ''' function.
    ''' </summary>
    Public Function MenuItemExists(ByVal urn As String) As Boolean
        Try
            Return (HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn) IsNot Nothing)
        Catch ex As Exception
            LogError.Write(ex, "Error MenuItemExists")
            MessageBox.Show(ex.Message, "Error MenuItemExists", MessageBoxButtons.OK)
        End Try
    End Function
    ''' <summary>
    ''' For example, ".../menu/tools/DYMOREPORT" gives ".../menu/tools". A URN with no slash makes
    ''' LastIndexOf return -1, Substring throws, and the function returns Nothing after the message.
    ''' </summary>
    Public Function GetParentControlURN(ByVal urn As String) As String
        Try
            Return urn.Substring(0, urn.LastIndexOf("/"))
        Catch ex As Exception
            LogError.Write(ex, "Error GetParentControlURN")
            MessageBox.Show(ex.Message, "Error GetParentControlURN", MessageBoxButtons.OK)
        End Try
    End Function
    ''' <summary>
    ''' The command is revoked before the button is detached from its parent, which is found again
    ''' from the URN.
    ''' </summary>
    Public Sub RemoveMenuItem(ByVal urn As String)
        Try
            ' Remove the comand
            HostApplication.RevokeCommand(urn)

            ' Get a reference to the control
            Dim menuItem As CommandBarControl = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)

            ' Remove it
            HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn)).RemoveSubItem(menuItem)
        Catch ex As Exception
            LogError.Write(ex, "Error RemoveMenuItem")
            MessageBox.Show(ex.Message, "Error RemoveMenuItem", MessageBoxButtons.OK)
        End Try
    End Sub
    '*****************************************************************/

    Private Sub PreferencesLoad()
        ' Preferences live under the user's Documents folder and are further keyed by workgroup
        ' path and database name.
        Try
            Dim Workgroup As String = String.Empty
            ' "_Startup" names the preferences used when no database is open.
            Dim CurrentDatabase As String = "_Startup"
            If HostFramework.IsLoggedOn Then
                Workgroup = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                CurrentDatabase = HostFramework.CurrentDatabase
            End If
            Preferences = New Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & "\Gallanex Impact V11" & "\Gallanex.UI.Toolkit\",
                                                 Workgroup,
                                                 CurrentDatabase)
            Preferences.CurrentDatabaseName = CurrentDatabase
            '/////////////////////////////////////////////////////////////////////////////////
        Catch ex As Exception
            MessageBox.Show("DYMO could not load its preferences. " & vbCr & vbCr & ex.Message, "Error ", MessageBoxButtons.OK)
            LogError.Write(ex, "DYMO could not update the label XML")
        End Try

    End Sub

    ''' <summary>
    '''  Folder that holds the trial marker
    ''' </summary>
    Friend Function GetRegTrialMarkerNameAndPath() As String
        ' Despite the name, the result is a folder path ending in a backslash, under
        ' LocalApplicationData, with no file name. On failure it logs and returns String.Empty.
        Try
            Dim TrialMarkerNameAndPath As String = String.Empty
            TrialMarkerNameAndPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & "\Gallanex Impact V11" & "\" & AssemblyInfo.FileNamePlugin & "\"
            Return TrialMarkerNameAndPath

        Catch ex As Exception
            LogError.Write(ex, "GetRegTrialMarkerNameAndPath")
        End Try
        Return String.Empty
    End Function
#Region " Reports 2 Impact "
    ''' <summary>
    ''' Runs on every view change, so it must be idempotent. The four detail views share the
    ''' URN_DYMOREPORT button and the contact list uses URN_DYMOREPORTLIST. Other views get no
    ''' button, but the commands below are still registered.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try

            If UserExcluded Then
                Exit Sub
            End If

            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    Gallanex.Common.Classes.ACTAPPFunctions.AddToolBarItem("Contact Detail Toolbar", URN_DYMOREPORT, "Labels", "Print Labels",
                                                 ACTReportIconImage, ACTReportIconImage, HostApplication, True,
                                                 2)
                Case "Act.UI.IContactListView"
                    Gallanex.Common.Classes.ACTAPPFunctions.AddToolBarItem("Contact List Toolbar", URN_DYMOREPORTLIST, "Labels", "Print Labels",
                                                 ACTReportIconImage, ACTReportIconImage, HostApplication, True,
                                                 2)
                Case "Act.UI.ICompanyDetailView"
                    Gallanex.Common.Classes.ACTAPPFunctions.AddToolBarItem("Company Detail Toolbar", URN_DYMOREPORT, "Labels", "Print Labels",
                                                 ACTReportIconImage, ACTReportIconImage, HostApplication, True,
                                                 2)
                Case "Act.UI.IGroupDetailView"
                    Gallanex.Common.Classes.ACTAPPFunctions.AddToolBarItem("Group Detail Toolbar", URN_DYMOREPORT, "Labels", "Print Labels",
                                                 ACTReportIconImage, ACTReportIconImage, HostApplication, True,
                                                 2)
                Case "Act.UI.IOpportunityDetailView"
                    Gallanex.Common.Classes.ACTAPPFunctions.AddToolBarItem("Opportunity Detail Toolbar", URN_DYMOREPORT, "Labels", "Print Labels",
                                                 ACTReportIconImage, ACTReportIconImage, HostApplication, True,
                                                 2)
            End Select

            ' The IsCommandRegistered checks keep repeated view changes from registering a command
            ' twice. Once registered, each command stays for the rest of the session.
            If Not HostApplication.IsCommandRegistered(URN_DYMOREPORT) Then
                HostApplication.RegisterCommand(URN_DYMOREPORT, New Act.UI.CommandHandler(AddressOf OpenDymo), Act.UI.RegisterType.Popup)

            End If
            If Not HostApplication.IsCommandRegistered(URN_DYMOREPORTLIST) Then
                HostApplication.RegisterCommand(URN_DYMOREPORTLIST, New Act.UI.CommandHandler(AddressOf PrintContactsDymo), Act.UI.RegisterType.Popup)
            End If

        Catch ex As Exception
            LogError.Write(ex, "Error HostApplication_CurrentViewChanged")
            MessageBox.Show(ex.Message, "Error HostApplication_CurrentViewChanged", MessageBoxButtons.OK)
        End Try
    End Sub
    ''' <summary>
    ''' Passes the current registration state to the About form. Afterwards it queries again unless
    ''' already Registered, so a registration made in the dialog takes effect without a new logon.
    ''' </summary>
    Private Sub AboutDymo()
        Try
            Dim cd As New frmAbout(Registration, AssemblyInfo, ProductMode)
            cd.ShowDialog()
            If ProductMode <> GallanexEnumorators.ProductMode.Registered Then

                ProductMode = Registration.GetRegistrationMode(HostApplication, True)
                ProductIsSubscription = Registration.IsSubscription
            End If
        Catch ex As Exception
            LogError.Write(ex, "Error AboutDymo")
            MessageBox.Show(ex.Message, "Error AboutDymo", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub OpenDymo()
        Try
            ' A wait cursor shows while frmDymo is built. Using disposes the form once its modal
            ' dialog closes.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Using FRM As New frmDymo(HostApplication, HostFramework, Preferences)
                FRM.ShowDialog()
            End Using
        Catch ex As Exception
            LogError.Write(ex, "Error frmDymo")
            MessageBox.Show(ex.Message, "Error frmDymo", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same form with the same arguments as OpenDymo, only without the wait cursor, so
    ''' both toolbar commands lead to the same label screen.
    ''' </summary>
    Private Sub PrintContactsDymo()
        Try
            Using FRM As New frmDymo(HostApplication, HostFramework, Preferences)
                FRM.ShowDialog()
            End Using
        Catch ex As Exception
            LogError.Write(ex, "Error frmDymo:2")
            MessageBox.Show(ex.Message, "Error frmDymo", MessageBoxButtons.OK)
        End Try
    End Sub
#End Region
End Class
